'****************************************************************************
'*　処理概要：進捗ダイアログ
'*　補足説明：mcntFPintPbar(0) に全件数、(1) に処理済件数を入れて cntsubFP_Disp を呼ぶ。
'****************************************************************************
Public Class Frm進捗
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The caller fills both counts before each display; the processed count must lie between 0 and
    ''' the total.
    ''' </summary>
    Public mcntFPintPbar(1) As Integer '(0):全件数 (1):処理済件数
    Friend prgBar As New ProgressBar

    Public Sub New()
        Me.Text = "処理中"
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.ClientSize = New Size(320, 40)
        prgBar.SetBounds(10, 10, 300, 20)
        Me.Controls.Add(prgBar)
    End Sub

    '****************************************************************************
    '*　処理概要：進捗表示
    '*　補足説明：棒を処理済件数／全件数まで進めて再描画する。intMsgNo は全体システムで
    '*　　　　　　表示する文言の番号で、ここに文言表は無いので使わない。
    '****************************************************************************
    Public Sub cntsubFP_Disp(ByVal intMsgNo As Integer)
        ' Maximum is set before Value so that a count above the previous maximum is accepted; a
        ' Value outside 0 to Maximum makes the bar throw.
        prgBar.Maximum = mcntFPintPbar(0)
        prgBar.Value = mcntFPintPbar(1)
        ' Refresh repaints right away instead of waiting for the message loop.
        Me.Refresh()
    End Sub

End Class
