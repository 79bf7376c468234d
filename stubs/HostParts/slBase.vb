' Stand-in for the host's slBase library: the base dialog form, the operation types and the
' menu entries that a module hands to the host's ribbon.

Namespace Syvoza.slBase

    ''' <summary>
    ''' Base Form of the module's dialogs.
    ''' </summary>
    Public Class frmBaseDlg
        Inherits Form

        ''' <summary>
        ''' Shows the image as the window's icon.
        ''' </summary>
        Public Sub SetIcon(image As Image)
            Icon = Icon.FromHandle(New Bitmap(image).GetHicon())
        End Sub
    End Class

    ''' <summary>
    ''' Kinds of operation kept in the host's operation journal.
    ''' </summary>
    Public Enum TypeOperation
        Envoi
    End Enum

End Namespace

Namespace Syvoza.slBase.extDefs

    ''' <summary>
    ''' One ribbon button a module adds: the host groups it under TabName and GroupName and, on a
    ''' click, calls the module's Shared method named FunctionName.
    ''' </summary>
    Public Class cMenuDest
        Public ReadOnly Property TabName As String
        Public ReadOnly Property GroupName As String
        Public ReadOnly Property Text As String
        Public ReadOnly Property FunctionName As String
        Public ReadOnly Property Image As Image
        Public ReadOnly Property ToolTip As String

        Public Sub New(tabName As String, groupName As String, text As String, functionName As String, image As Image, toolTip As String)
            Me.TabName = tabName
            Me.GroupName = groupName
            Me.Text = text
            Me.FunctionName = functionName
            Me.Image = image
            Me.ToolTip = toolTip
        End Sub
    End Class

End Namespace
