' Stand-in for the C1.Win.C1Input controls, a commercial suite not served here: the members the
' designer sets, handed on to the Windows Forms DateTimePicker and TextBox.
Imports System.ComponentModel

Namespace C1.Win.C1Input

    Public Enum VisualStyle
        Office2007Blue
    End Enum

    Public Enum FormatTypeEnum
        ShortTime = 21
    End Enum

    Public Enum DropDownControlButtonFlags
        None
    End Enum

    ''' <summary>
    ''' Look of the drop-down calendar; the time editor shows none.
    ''' </summary>
    Public Class Calendar
        Public Property Font As Font
        Public Property VisualStyle As VisualStyle
        Public Property VisualStyleBaseStyle As VisualStyle
    End Class

    ''' <summary>
    ''' Date and time editor; shows and edits the time, with up-down buttons and no calendar.
    ''' </summary>
    Public Class C1DateEdit
        Inherits DateTimePicker
        Implements ISupportInitialize

        Public Property AutoOpen As Boolean
        Public Property BorderStyle As BorderStyle
        Public ReadOnly Property Calendar As New Calendar
        Public Property FormatType As FormatTypeEnum
        Public Property ImagePadding As Padding
        Public Property VisibleButtons As DropDownControlButtonFlags

        Public Sub New()
            Format = DateTimePickerFormat.Time
            ShowUpDown = True
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>
    ''' Text box whose Value is its text.
    ''' </summary>
    Public Class C1TextBox
        Inherits TextBox
        Implements ISupportInitialize

        Public Property Value As Object
            Get
                Return Text
            End Get
            Set(value As Object)
                Text = CStr(value)
            End Set
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
