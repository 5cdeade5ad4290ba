''' <summary>
''' Report preview: the caller sets sreport (a report with its layout loaded and its data
''' registered) and shows the form; Load prepares the report and shows it in the preview control.
''' </summary>
Public Class frmPreview

    Public Property sreport As FastReport.Report

    Private Sub frmPreview_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        sreport.Preview = PreviewControl1
        sreport.Prepare()
        sreport.ShowPrepared()
    End Sub
End Class
