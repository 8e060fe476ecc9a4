' Calls frmMain's private GetFormImage by reflection on a fresh 9 x 9 grid, passing 50 percent
' under each print-scale option. Standard ignores the percentage and returns the grid control's
' own size. Manual applies it, halving each side. FitToPage returns a fixed width of 640 whatever
' the grid's size.
Imports System.Reflection

Public Class PrintTests
    Inherits ScratchFolder

    <Fact>
    Public Sub GridImageIsScaledAsChosen()
        LoadGameSettings(-1)
        GetSymbols(9)
        Dim frm As frmMain = NewMainForm()
        frm.CtlGrid1.InitGrid(9, 9, 3, 3)
        Dim getImage As MethodInfo = GetType(frmMain).GetMethod("GetFormImage", BindingFlags.NonPublic Or BindingFlags.Instance)

        Dim asIs As Bitmap = getImage.Invoke(frm, New Object() {50.0F, Enum_PrintScale.Standard})
        Dim half As Bitmap = getImage.Invoke(frm, New Object() {50.0F, Enum_PrintScale.Manual})
        Dim fit As Bitmap = getImage.Invoke(frm, New Object() {50.0F, Enum_PrintScale.FitToPage})
        frm.Dispose()

        Assert.Equal(frm.CtlGrid1.Size, asIs.Size)
        Assert.Equal(New Size(CInt(asIs.Width / 2), CInt(asIs.Height / 2)), half.Size)
        Assert.Equal(640, fit.Width)
    End Sub
End Class
