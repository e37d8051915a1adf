'****************************************************************************
'*　処理概要：MT0710A 月次在庫差異表　共通宣言・起動・マスタ検索
'*　補足説明：全体システムでは会社DBと設定ファイルから取る値を、ここでは一つのデータファイル
'*　　　　　　(スキーマ付きXML、DataSet.ReadXml で読む)から取り込む。
'****************************************************************************
Public Module MdlMT0710A

    '~~~~~~~~~~~~~~~~~~~~~
    '   宣言セクション
    '~~~~~~~~~~~~~~~~~~~~~
    Public gstrPGMID As String = "MT0710A" 'プログラムID
    Public gstrVER As String 'バージョン
    Public gHeaderTitle As String '帳票タイトル
    ''' <summary>
    ''' Must be filled before the report is created, because the report takes its row count at
    ''' creation.
    ''' </summary>
    Public gdtbMain As DataTable '帳票データ(ファイルの順に印字)

    Public gintIniTotalPage As Integer '1:全店舗選択(通し頁)
    Public gintIniSenmon As Integer '1:売上専門会社(品番・色・サイズ・季節を印字)
    Public gintEOSCD As Integer '1:EOSコードを印字
    Public gintIni下代表示 As Integer '0:下代を印字しない
    Public gintIni会社 As Integer '会社コード
    Public gintIniColorNM As Integer '0:色名を名称マスタから 1:商品の色
    Public gintIniSizeNM As Integer '0:サイズ名を名称マスタから 1:商品のサイズ
    Public gintIni処理店舗 As Integer '99999:全店舗 それ以外:固定の店舗

    Public gintRbn1_Type As Integer 'ラジオボタン1の選択 (1:店舗・商品 2:部門・商品 3:メーカー・商品)
    Public gintRbn2_Type As Integer 'ラジオボタン2の選択
    Public gintRbn3_Type As Integer 'ラジオボタン3の選択
    Public gintRbnFlag As Integer '小計名に使うラジオボタン1の選択肢

    ''' <summary>
    ''' Indexed by the RADIO table's NO, 1 to 3; element 0 stays empty.
    ''' </summary>
    Public gudtラジオボックス項目Data(3) As udtラジオボックス項目Data '(1～3)
    ''' <summary>
    ''' Only element 1 is filled, from the first HEADER row.
    ''' </summary>
    Public gudt帳票ヘッダー項目Data(1) As udt帳票ヘッダー項目Data '(1)

    Public gobjCommDB As ClsCommDB
    Public gobjSyohn As ClsSyohn
    Public gFrmプリント範囲 As Frmプリント範囲
    Public gcntFP As Frm進捗

    ''' <summary>
    ''' Kept after loading so that every master lookup searches the tables of the same file.
    ''' </summary>
    Private mdsData As DataSet 'データファイル(マスタを含む)

    Public Structure udt項目Data
        Public mintFlag As Integer '1:使用 10,11:自由選択
        Public mintPosY As Integer '画面上の行の位置
        Public mstrName As String '項目名
        Public mintToTxtFlag As Integer '1:To を印字
    End Structure

    Public Structure udtラジオボックス項目Data
        Public mintFlag As Integer '1:使用
        Public mstrGbxNm As String 'グループ名
        Public mstrchkNm1 As String
        Public mstrchkNm2 As String
        Public mstrchkNm3 As String
        Public mstrchkNm4 As String
        Public mstrchkNm5 As String
        Public mstrchkNm6 As String
        Public mstrchkNm7 As String
        Public mstrchkNm8 As String
    End Structure

    Public Structure udt帳票ヘッダー項目Data
        Public mstrHeaderNm1 As String
        Public mstrHeaderNm2 As String
        Public mstrHeaderNm3 As String
        Public mstrHeaderNm4 As String
        Public mstrHeaderNm5 As String
        Public mstrHeaderNm6 As String
        Public mstrHeaderNm7 As String
        Public mstrHeaderNm8 As String
        Public mstrHeaderNm9 As String
        Public mstrHeaderNm10 As String
        Public mstrHeaderNm11 As String
        Public mstrHeaderNm12 As String
        Public mstrHeaderNm13 As String
        Public mstrHeaderNm14 As String
        Public mstrHeaderNm15 As String
        Public mstrHeaderNm16 As String
        Public mstrHeaderNm17 As String
        Public mstrHeaderNm18 As String
        Public mstrHeaderNm19 As String
    End Structure

    '****************************************************************************
    '*　処理概要：起動処理　MT0710A データファイル 出力ファイル
    '*　補足説明：利用者が印刷したときと同じ順に、データを読み、帳票を作成してテキストで書き出す。
    '****************************************************************************
    <STAThread>
    Public Function Main(ByVal args() As String) As Integer
        ' Returns 1 without touching the output path when fewer than two arguments are given or
        ' the data file is missing; the output file need not exist beforehand.
        If args.Length < 2 OrElse Not IO.File.Exists(args(0)) Then
            Console.Error.WriteLine("usage: MT0710A.exe <data file .xml> <output file .txt>")
            Return 1
        End If
        ' Loading comes first because printing reads the globals, gdtbMain and the print-range
        ' form that this call fills.
        subデータ読込(args(0))
        ' WriteAllText creates the output file or overwrites it.
        IO.File.WriteAllText(args(1), fnc帳票印刷().GetText())
        Return 0
    End Function

    '****************************************************************************
    '*　処理概要：帳票印刷
    '*　補足説明：プリント範囲画面と進捗ダイアログを表示したまま帳票を作成する。
    '*　　　　　　帳票は作成時に gdtbMain の件数を取るので、gdtbMain はその前に埋めておく。
    '****************************************************************************
    Public Function fnc帳票印刷() As DataDynamics.ActiveReports.Document
        ' The form must already exist, built by subデータ読込; it is shown before Run so that its items
        ' and inputs are in place while the report runs.
        gFrmプリント範囲.Show()
        ' A fresh dialog for each print, stored in gcntFP before Run so that the report can reach
        ' it; after Close the object is still held in gcntFP, and the tests read its bar from
        ' there.
        gcntFP = New Frm進捗
        gcntFP.Show()
        Dim rpt As New RptMT0710A_Out
        ' Run returns only when every page is built, so the dialog is closed once the print is
        ' done.
        rpt.Run()
        gcntFP.Close()
        Return rpt.Document
    End Function

    '****************************************************************************
    '*　処理概要：データファイル読込
    '*　補足説明：設定、帳票データ、マスタ、プリント範囲画面の項目と入力内容を共通変数に入れる。
    '****************************************************************************
    Public Sub subデータ読込(ByVal strPath As String)
        ' A new DataSet on each call drops the tables of any earlier load; ReadXml takes the
        ' column types from the schema inside the file.
        mdsData = New DataSet
        mdsData.ReadXml(strPath)
        gdtbMain = mdsData.Tables("MAIN")

        ' SETTEI must hold at least one row, and only the first is read; a null column makes the
        ' implicit conversion to Integer or String throw.
        With mdsData.Tables("SETTEI").Rows(0)
            gintIniTotalPage = .Item("INI_TOTALPAGE")
            gintIniSenmon = .Item("INI_SENMON")
            gintEOSCD = .Item("EOSCD")
            gintIni下代表示 = .Item("INI_GEDAI")
            gintIni会社 = .Item("INI_KAISYA")
            gintIniColorNM = .Item("INI_COLORNM")
            gintIniSizeNM = .Item("INI_SIZENM")
            gintIni処理店舗 = .Item("INI_TENPO")
            gHeaderTitle = .Item("TITLE")
            gstrVER = .Item("VER")
            ' Recreated on each load, so no sequence number from an earlier load carries over.
            gobjCommDB = New ClsCommDB
            gobjCommDB.mintPrintSEQ_999 = .Item("PRINT_SEQ")
            gintRbn1_Type = .Item("RBN1_TYPE")
            gintRbn2_Type = .Item("RBN2_TYPE")
            gintRbn3_Type = .Item("RBN3_TYPE")
            gintRbnFlag = .Item("RBN_FLAG")
        End With
        ' Recreated so that no product from an earlier print is left in its element 0.
        gobjSyohn = New ClsSyohn

        For Each row As DataRow In mdsData.Tables("RADIO").Rows
            ' NO indexes the array directly, so it must lie in 0 to 3; FLAG tells the groups in
            ' use from the rest.
            With gudtラジオボックス項目Data(row("NO"))
                .mintFlag = row("FLAG")
                .mstrGbxNm = row("GBXNM")
                .mstrchkNm1 = row("CHKNM1")
                .mstrchkNm2 = row("CHKNM2")
                .mstrchkNm3 = row("CHKNM3")
                .mstrchkNm4 = row("CHKNM4")
                .mstrchkNm5 = row("CHKNM5")
                .mstrchkNm6 = row("CHKNM6")
                .mstrchkNm7 = row("CHKNM7")
                .mstrchkNm8 = row("CHKNM8")
            End With
        Next

        ' HEADER, like SETTEI, must have a first row, and every HEADERNM column must be non-null.
        With mdsData.Tables("HEADER").Rows(0)
            gudt帳票ヘッダー項目Data(1).mstrHeaderNm1 = .Item("HEADERNM1")
            gudt帳票ヘッダー項目Data(1).mstrHeaderNm2 = .Item("HEADERNM2")
            gudt帳票ヘッダー項目Data(1).mstrHeaderNm3 = .Item("HEADERNM3")
            gudt帳票ヘッダー項目Data(1).mstrHeaderNm4 = .Item("HEADERNM4")
            gudt帳票ヘッダー項目Data(1).mstrHeaderNm5 = .Item("HEADERNM5")
            gudt帳票ヘッダー項目Data(1).mstrHeaderNm6 = .Item("HEADERNM6")
            gudt帳票ヘッダー項目Data(1).mstrHeaderNm7 = .Item("HEADERNM7")
            gudt帳票ヘッダー項目Data(1).mstrHeaderNm8 = .Item("HEADERNM8")
            gudt帳票ヘッダー項目Data(1).mstrHeaderNm9 = .Item("HEADERNM9")
            gudt帳票ヘッダー項目Data(1).mstrHeaderNm10 = .Item("HEADERNM10")
            gudt帳票ヘッダー項目Data(1).mstrHeaderNm11 = .Item("HEADERNM11")
            gudt帳票ヘッダー項目Data(1).mstrHeaderNm12 = .Item("HEADERNM12")
            gudt帳票ヘッダー項目Data(1).mstrHeaderNm13 = .Item("HEADERNM13")
            gudt帳票ヘッダー項目Data(1).mstrHeaderNm14 = .Item("HEADERNM14")
            gudt帳票ヘッダー項目Data(1).mstrHeaderNm15 = .Item("HEADERNM15")
            gudt帳票ヘッダー項目Data(1).mstrHeaderNm16 = .Item("HEADERNM16")
            gudt帳票ヘッダー項目Data(1).mstrHeaderNm17 = .Item("HEADERNM17")
            gudt帳票ヘッダー項目Data(1).mstrHeaderNm18 = .Item("HEADERNM18")
            gudt帳票ヘッダー項目Data(1).mstrHeaderNm19 = .Item("HEADERNM19")
        End With

        ' The form is rebuilt so that item data changed during an earlier print is discarded;
        ' KOMOKU and GAMEN must both be present.
        gFrmプリント範囲 = New Frmプリント範囲
        gFrmプリント範囲.sub画面_Set(mdsData.Tables("KOMOKU"), mdsData.Tables("GAMEN"))
    End Sub

    '****************************************************************************
    '*　処理概要：マスタ検索
    '*　補足説明：表の先頭の列から順にキーと一致する行を返す。無ければ Nothing。
    '****************************************************************************
    Public Function fncマスタ行_Get(ByVal strTable As String, ByVal ParamArray objKey() As Object) As DataRow
        ' A linear scan that returns the first matching row, so later duplicates are never seen; a
        ' table name not in the file fails here with a null reference.
        For Each row As DataRow In mdsData.Tables(strTable).Rows
            Dim intK As Integer = 0
            ' Compares key k with column k and stops at the first mismatch. Example: the keys
            ' (101, 4901234500017) on EOS_M match a row whose columns 0 and 1 hold those values,
            ' whatever the later columns hold.
            Do While intK <= UBound(objKey) AndAlso row(intK) = objKey(intK)
                intK += 1
            Loop
            ' intK past the last key index means every key matched; with no keys UBound is -1, so
            ' the first row is returned, or Nothing if the table is empty.
            If intK > UBound(objKey) Then Return row
        Next
        Return Nothing
    End Function

    ' 一致する行の項目、無ければ objNothing を返す。
    Private Function fncマスタ_Get(ByVal strTable As String, ByVal strItem As String, ByVal objNothing As Object, ByVal ParamArray objKey() As Object) As Object
        ' objKey is already an Object array, so VB passes it on as the ParamArray itself instead
        ' of wrapping it as a single element.
        Dim row As DataRow = fncマスタ行_Get(strTable, objKey)
        ' objNothing is returned as given, which is why each wrapper passes a default that fits
        ' its own return type.
        Return If(row Is Nothing, objNothing, row(strItem))
    End Function

    '店舗名
    Public Function FncTenpo_Nm_Get(ByVal intTenpo As Integer) As String
        Return fncマスタ_Get("TENPO_M", "TENPONM", "", intTenpo)
    End Function

    'EOSコード (無ければ 0)
    Public Function FncEOSCD_Get(ByVal intTenpo As Integer, ByVal lngSyohn As Long) As Long
        ' Keyed by shop, then product; with no EOS_M row the result is 0.
        Return fncマスタ_Get("EOS_M", "EOSCD", 0, intTenpo, lngSyohn)
    End Function

    '名称 (種別、番号)
    Public Function FncSNAME_Get(ByVal intSyubetu As Integer, ByVal intNo As Integer) As String
        ' Matches the kind and the number against the first two columns of SNAME_M.
        Return fncマスタ_Get("SNAME_M", "SNAME", "", intSyubetu, intNo)
    End Function

    '部門名
    Public Function fncBUMON_Nm_Get(ByVal intBumon As Integer) As String
        Return fncマスタ_Get("BUMON_M", "BUMONNM", "", intBumon)
    End Function

    'メーカー名
    Public Function fncMAKER_Nm_Get(ByVal intMaker As Integer) As String
        Return fncマスタ_Get("MAKER_M", "MAKERNM", "", intMaker)
    End Function

End Module
