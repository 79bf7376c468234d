Imports Syvoza.slBase.extDefs
Imports Xunit

' The module keeps its state in Shared members: one test at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class MenuTests

    <Fact>
    Public Sub AddMenuItems_AddsSendAndUpdateButtonsWithImages()
        Dim buttons As New List(Of cMenuDest)
        frmDetail.AddMenuItems(buttons)
        Assert.Equal({"SendFact", "UpdateExtModule"}, buttons.Select(Function(b) b.FunctionName))
        Assert.Equal({"Envoi Factures", "Mise à jour"}, buttons.Select(Function(b) b.Text))
        Assert.All(buttons, Sub(b) Assert.Equal(32, b.Image.Width))
    End Sub

End Class
