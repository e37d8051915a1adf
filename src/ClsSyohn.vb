'****************************************************************************
'*　処理概要：商品オブジェクト
'*　補足説明：mudtSYOHN(0) に会社・店舗・商品コードを入れて fnc商品_get を呼ぶと、
'*　　　　　　商品マスタから残りの項目を埋める。
'****************************************************************************
Public Class ClsSyohn

    Public Structure udtSYOHN
        Public mintKAISYA As Integer '会社
        Public mintTENPO As Integer '店舗
        Public mlngCD As Long '商品コード
        Public mintKISETU As Integer '季節
        Public mstrHINBAN As String '品番
        Public mintCOLONO As Integer 'カラー番号
        Public mstrCOLOR As String 'カラー
        Public mintSIZENO As Integer 'サイズ番号
        Public mstrSSIZE As String 'サイズ
    End Structure

    ''' <summary>
    ''' Holds one product; every lookup reads and writes element 0 only, so callers put the three
    ''' keys there before calling fnc商品_get.
    ''' </summary>
    Public mudtSYOHN(0) As udtSYOHN

    '全件クリア
    Public Sub sub商品_Clear_All()
        ' Sets every field of each element to its default, numbers to 0 and strings to Nothing, so
        ' the keys are wiped too.
        Array.Clear(mudtSYOHN, 0, mudtSYOHN.Length)
    End Sub

    '****************************************************************************
    '*　処理概要：商品マスタ検索
    '*　補足説明：見つかれば mudtSYOHN(0) を埋めて True、無ければ False。
    '****************************************************************************
    Public Function fnc商品_get() As Boolean
        With mudtSYOHN(0)
            ' The three keys are matched in this order against the first three columns of SYOHN_M.
            Dim row As DataRow = fncマスタ行_Get("SYOHN_M", .mintKAISYA, .mintTENPO, .mlngCD)
            ' On a miss the descriptive fields keep what an earlier lookup left, so a reused
            ' object should be cleared first if blanks are wanted.
            If row Is Nothing Then Return False
            .mstrHINBAN = row("HINBAN")
            .mintKISETU = row("KISETU")
            .mintCOLONO = row("COLONO")
            .mstrCOLOR = row("COLOR")
            .mintSIZENO = row("SIZENO")
            .mstrSSIZE = row("SSIZE")
        End With
        Return True
    End Function

End Class
