Option Strict Off
Option Explicit On

''' <summary>
''' Runs RptLP2546_Out on the gathered data. gintPrintType 1 shows the pages until the user closes
''' the window (F1 or Esc), 2 prints them at once on the printer the main screen names, 3 writes
''' them as a PDF into gobjCommDB.mstrCSV_Write_File_Name. The panel shows the progress.
''' </summary>
Public Class mFrmRptPrint
    Inherits System.Windows.Forms.Form

    Private WithEvents CntFP As New cntFkeyPanel.cntFkeyPanel
    Private ReadOnly mviwReport As New DataDynamics.ActiveReports.Viewer

    Public Sub New()
        CntFP.Dock = DockStyle.Bottom
        CntFP.Height = 100
        mviwReport.Dock = DockStyle.Fill
        Controls.Add(mviwReport)
        Controls.Add(CntFP)
        ClientSize = New Size(1012, 713)
        StartPosition = FormStartPosition.CenterScreen
        KeyPreview = True
        Text = gstrPGMID & gHeaderTitle
    End Sub

    Private Sub mFrmRptPrint_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Shown
        CntFP.mcntFP_Init()
        CntFP.mcntFPintF_FUNC(1) = True
        CntFP.mcntFPstrL_NAME(1) = "F1"
        CntFP.mcntFPstrB_NAME(1) = "終了"
        CntFP.mcntFPcolBColor(1) = Color.LightCoral
        CntFP.cntsubFP_Disp(1)
        Refresh()

        gcntFP = CntFP
        gobjCommDB.mintPrintSEQ_999 += 1
        Dim rpt As New RptLP2546_Out
        rpt.Run()
        gcntFP = Nothing

        Select Case gintPrintType
            Case 1
                mviwReport.Document = rpt.Document
            Case 2
                rpt.Document.Print(gXmlプリンター)
                Close()
            Case 3
                Dim pdf As New DataDynamics.ActiveReports.Export.Pdf.PdfExport
                pdf.Export(rpt.Document, gobjCommDB.mstrCSV_Write_File_Name)
                Close()
        End Select
    End Sub

    Private Sub mFrmRptPrint_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles MyBase.KeyDown
        Select Case e.KeyCode
            Case Keys.F1, Keys.Escape
                Close()
            Case Keys.PageDown, Keys.PageUp
                mviwReport.subPage(If(e.KeyCode = Keys.PageDown, 1, -1))
        End Select
    End Sub

    Private Sub CntFP_cntFkey_Down(ByVal e As Integer) Handles CntFP.cntFkey_Down
        If e = 1 Then Close()
    End Sub

End Class
