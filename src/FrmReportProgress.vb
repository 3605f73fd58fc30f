''' <summary>
''' Shown by CRptStatistics.GetDataSet while it reads the store's lists; it fills pbStatus and
''' lblStatus itself.
''' </summary>
Public Class FrmReportProgress

End Class
