''' <summary>
''' 進捗表示。mcntFPintPbar(0) が最大値、(1) が現在値。印刷が終わったら subFP_Close で閉じる。
''' </summary>
Public Class cntFP
    ''' <summary>
    ''' Callers set both before each cntsubFP_Disp; a value above the maximum makes ProgressBar
    ''' throw.
    ''' </summary>
    Public mcntFPintPbar(1) As Integer
    Private mfrm As Form
    Private mpbr As ProgressBar

    ''' <summary>小さな画面に進捗バーを (1) の値で出す。intKbn は表示区分（帳票作成中は 6）。</summary>
    Public Sub cntsubFP_Disp(ByVal intKbn As Integer)
        ' The window is built on the first call only; later calls just move the bar.
        If mfrm Is Nothing Then
            mpbr = New ProgressBar With {.Dock = DockStyle.Fill}
            mfrm = New Form With {.Text = gstrPGMID & " 印刷中", .ClientSize = New Size(300, 30),
                                  .FormBorderStyle = FormBorderStyle.FixedDialog, .StartPosition = FormStartPosition.CenterScreen}
            mfrm.Controls.Add(mpbr)
            mfrm.Show()
        End If
        ' Maximum is set before Value so that a larger new value is accepted.
        mpbr.Maximum = mcntFPintPbar(0)
        mpbr.Value = mcntFPintPbar(1)
        ' Refresh paints the bar at once rather than waiting for the next paint message.
        mfrm.Refresh()
    End Sub

    Public Sub subFP_Close()
        If mfrm Is Nothing Then Return
        mfrm.Close()
        ' Clearing mfrm lets the next cntsubFP_Disp build a fresh window, and a second close does
        ' nothing.
        mfrm = Nothing
    End Sub
End Class
