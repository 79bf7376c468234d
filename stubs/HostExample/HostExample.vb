' Stand-in for the host program, which loads the module: it starts the module, shows one button
' per ribbon entry the module adds, grouped under its tab and group, and on a click calls the
' module's Shared method of that name, or the host's own.
Imports System.Reflection
Imports extGenGCFact
Imports Syvoza.slBase.extDefs

Public Module HostExample

    Sub Main()
        frmDetail.InitModule()
        Dim buttons As New List(Of cMenuDest)
        frmDetail.AddMenuItems(buttons)
        Application.Run(New frmHost(buttons))
    End Sub

    ''' <summary>
    ''' The host's own update of a module, not rebuilt: it says which file it would replace.
    ''' </summary>
    Public Sub UpdateExtModule()
        MessageBox.Show("Le module " & GetType(frmDetail).Assembly.Location & " serait mis à jour.", "Mise à jour")
    End Sub

End Module

Public Class frmHost
    Inherits Form

    Private ReadOnly tips As New ToolTip

    Public Sub New(buttons As List(Of cMenuDest))
        Text = "Hôte du module extGenGCFact"
        ClientSize = New Size(420, 150)
        Dim tabs As New TabControl With {.Dock = DockStyle.Fill}
        Controls.Add(tabs)
        For Each tabDests In buttons.GroupBy(Function(b) b.TabName)
            Dim page As New FlowLayoutPanel With {.Dock = DockStyle.Fill}
            Dim tabPage As New TabPage(tabDests.Key)
            tabPage.Controls.Add(page)
            tabs.TabPages.Add(tabPage)
            For Each groupDests In tabDests.GroupBy(Function(b) b.GroupName)
                Dim box As New GroupBox With {.Text = groupDests.Key, .AutoSize = True, .AutoSizeMode = AutoSizeMode.GrowAndShrink}
                Dim row As New FlowLayoutPanel With {.Location = New Point(3, 16), .AutoSize = True, .WrapContents = False}
                box.Controls.Add(row)
                page.Controls.Add(box)
                For Each dest In groupDests
                    Dim bt As New Button With {.Text = dest.Text, .Image = dest.Image, .Tag = dest.FunctionName,
                        .TextImageRelation = TextImageRelation.ImageAboveText, .Size = New Size(110, 70)}
                    tips.SetToolTip(bt, dest.ToolTip)
                    AddHandler bt.Click, AddressOf Button_Click
                    row.Controls.Add(bt)
                Next
            Next
        Next
    End Sub

    Private Sub Button_Click(sender As Object, e As EventArgs)
        Dim name = CStr(CType(sender, Button).Tag)
        Dim method = If(GetType(frmDetail).GetMethod(name, BindingFlags.Public Or BindingFlags.Static),
                        GetType(HostExample).GetMethod(name))
        method.Invoke(Nothing, Nothing)
    End Sub

End Class
