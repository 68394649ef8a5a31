Module modMyMF_IndexGet

    Public Const C_NM_NG As String = "未登録"

    ''削除禁止
    Public gdtbTENPO As DataTable
    Public gdtbSIIRE As DataTable
    Public gdtbTANTO As DataTable
    Public gdtbBUMON As DataTable
    Public gdtbSNAME As DataTable
    Public gdtbSNAME_11 As DataTable
    Public gdtbSNAME_12 As DataTable
    Public gdtbSNAME_DENP As DataTable
    Public gdtbCOLOR As DataTable
    Public gdtb季節 As DataTable

    Public Sub subMF_Index_Get_Tenpo(Optional ByRef ctrl As ComboBox = Nothing)

        '店舗マスタにコードが存在するテーブルコントロール生成

        Dim dc(0) As DataColumn

        'テーブルのコントロール
        If gdtbTENPO Is Nothing Then
            gdtbTENPO = New DataTable
            dc(0) = gdtbTENPO.Columns.Add("CD", GetType(Integer))
            gdtbTENPO.PrimaryKey = dc
            gdtbTENPO.Columns.Add("NM", GetType(String))

        End If

        'インデックスの場合店舗マスタのデータをコントロールへセット
        With modH0407MH.gobjTenpo
            .mintKAISYA = gintIni会社
            .fncSQL_DataTable_Index_Get(gdtbTENPO)
        End With

        '複写
        modH0407MH.mobjDENP_Get.gdtbTENPO = gdtbTENPO.Clone

        Dim oDv As DataView = gdtbTENPO.DefaultView
        Dim odrv As DataRowView
        For Each odrv In oDv
            modH0407MH.mobjDENP_Get.gdtbTENPO.ImportRow(odrv.Row)
        Next odrv

        If Not ctrl Is Nothing Then
            With ctrl
                .DataSource = gdtbTENPO
                .DisplayMember = "NM"
            End With
        End If

    End Sub

    Public Sub subMF_Index_Get_Siire(Optional ByRef ctrl As ComboBox = Nothing)

        '仕入先マスタにコードが存在するテーブルコントロール生成

        Dim dc(0) As DataColumn

        'テーブルのコントロール
        If gdtbSIIRE Is Nothing Then

            gdtbSIIRE = New DataTable
            dc(0) = gdtbSIIRE.Columns.Add("CD", GetType(Integer))
            gdtbSIIRE.PrimaryKey = dc
            gdtbSIIRE.Columns.Add("NM", GetType(String))

        End If

        'インデックスの場合仕入先マスタのデータをコントロールへセット
        With modH0407MH.gobjSiire
            .mintKAISYA = gintIni会社
            .fncSQL_DataTable_Index_Get(gdtbSIIRE)
        End With

        '複写
        modH0407MH.mobjDENP_Get.gdtbSIIRE = gdtbSIIRE.Clone

        Dim oDv As DataView = gdtbSIIRE.DefaultView
        Dim odrv As DataRowView
        For Each odrv In oDv
            modH0407MH.mobjDENP_Get.gdtbSIIRE.ImportRow(odrv.Row)
        Next odrv

        If Not ctrl Is Nothing Then
            With ctrl
                .DataSource = gdtbSIIRE
                .DisplayMember = "NM"
            End With
        End If

    End Sub

    Public Sub subMF_Index_Get_Tanto(Optional ByRef ctrl As ComboBox = Nothing)

        '担当者マスタにコードが存在するテーブルコントロール生成

        Dim dc(0) As DataColumn

        'テーブルのコントロール
        If gdtbTANTO Is Nothing Then
            gdtbTANTO = New DataTable
            dc(0) = gdtbTANTO.Columns.Add("CD", GetType(Long))
            gdtbTANTO.PrimaryKey = dc
            gdtbTANTO.Columns.Add("NM", GetType(String))
        End If

        'インデックスの場合担当者マスタのデータをコントロールへセット
        With modH0407MH.gobjTanto
            .mintKAISYA = gintIni会社
            .fncSQL_DataTable_Index_Get(gdtbTANTO)
        End With

        '複写
        modH0407MH.mobjDENP_Get.gdtbTANTO = gdtbTANTO.Clone

        Dim oDv As DataView = gdtbTANTO.DefaultView
        Dim odrv As DataRowView
        For Each odrv In oDv
            modH0407MH.mobjDENP_Get.gdtbTANTO.ImportRow(odrv.Row)
        Next odrv

        If Not ctrl Is Nothing Then
            With ctrl
                .DataSource = gdtbTANTO
                .DisplayMember = "NM"
            End With
        End If

    End Sub

    Public Sub subMF_Index_Get_Bumon(Optional ByRef ctrl As ComboBox = Nothing)

        '部門マスタにコードが存在するテーブルコントロール生成

        Dim dc(0) As DataColumn

        'テーブルのコントロール
        If gdtbBUMON Is Nothing Then
            gdtbBUMON = New DataTable
            dc(0) = gdtbBUMON.Columns.Add("CD", GetType(Integer))
            gdtbBUMON.PrimaryKey = dc
            gdtbBUMON.Columns.Add("NM", GetType(String))
        End If

        ''インデックスの場合部門マスタのデータをコントロールへセット
        With modH0407MH.gobjBumon
            .mintKaisya = gintIni会社
            .fncSQL_DataTable_Index_Get(gdtbBUMON)
        End With

        '複写
        modH0407MH.mobjDENP_Get.gdtbBUMON = gdtbBUMON.Clone

        Dim oDv As DataView = gdtbBUMON.DefaultView
        Dim odrv As DataRowView
        For Each odrv In oDv
            modH0407MH.mobjDENP_Get.gdtbBUMON.ImportRow(odrv.Row)
        Next odrv

        If Not ctrl Is Nothing Then
            With ctrl
                .DataSource = gdtbBUMON
                .DisplayMember = "NM"
            End With
        End If

    End Sub

    Public Sub subMF_Index_Get_その他名(ByRef dtb As DataTable, ByVal intMainKey As Integer, Optional ByRef ctrl As ComboBox = Nothing)

        'その他名マスタにコードが存在するテーブルコントロール生成

        Dim dc(0) As DataColumn
        Dim intSubKeyFrom As Long = 1
        Dim intSubKeyTo As Long = 0


        If dtb Is Nothing Then
            dtb = New DataTable
            dc(0) = dtb.Columns.Add("CD", GetType(Integer))
            dtb.PrimaryKey = dc
            dtb.Columns.Add("NM", GetType(String))
        End If

        With modH0407MH.gobjSName
            .mintKaisya = gintIni会社
            .fncMainDBTable(dtb, intMainKey, intSubKeyFrom, intSubKeyTo)
        End With

        If Not ctrl Is Nothing Then
            With ctrl
                .DataSource = dtb
                .DisplayMember = "NM"
            End With
        End If

    End Sub

    Public Sub subMF_Index_Get_SName(Optional ByRef ctrl As ComboBox = Nothing)

        'その他名マスタの名称

        Dim intMAIN As Integer
        Dim dc(0) As DataColumn
        Dim dc1(0) As DataColumn
        Dim intSubKeyFrom As Long = 1
        Dim intSubKeyTo As Long = 0

        If gdtbSNAME_11 Is Nothing Then
            gdtbSNAME_11 = New DataTable
            dc(0) = gdtbSNAME_11.Columns.Add("CD", GetType(Integer))
            gdtbSNAME_11.PrimaryKey = dc
            gdtbSNAME_11.Columns.Add("NM", GetType(String))
        End If

        intMAIN = 9

        With modH0407MH.gobjSName
            .mintKaisya = gintIni会社
            .fncMainDBTable(gdtbSNAME_11, intMAIN, intSubKeyFrom, intSubKeyTo)
        End With

        '仮登録は片づける
        If gdtbSNAME_11.Rows.Contains("88") Then
            Dim drw As DataRow
            drw = gdtbSNAME_11.Rows.Find("88")
            gdtbSNAME_11.Rows.Remove(drw)
        End If

        If gdtbSNAME_11.Rows.Contains("91") Then
            Dim drw As DataRow
            drw = gdtbSNAME_11.Rows.Find("91")
            gdtbSNAME_11.Rows.Remove(drw)
        End If

        If gdtbSNAME_12 Is Nothing Then
            gdtbSNAME_12 = New DataTable
            dc1(0) = gdtbSNAME_12.Columns.Add("CD", GetType(Integer))
            gdtbSNAME_12.PrimaryKey = dc1
            gdtbSNAME_12.Columns.Add("NM", GetType(String))
        End If

        intMAIN = 10

        With modH0407MH.gobjSName
            .mintKaisya = gintIni会社
            .fncMainDBTable(gdtbSNAME_12, intMAIN, intSubKeyFrom, intSubKeyTo)
        End With

        '仮登録は片づける
        If gdtbSNAME_12.Rows.Contains("88") Then
            Dim drw As DataRow
            drw = gdtbSNAME_12.Rows.Find("88")
            gdtbSNAME_12.Rows.Remove(drw)
        End If


        '---------
        '全部
        '---------

        If gdtbSNAME_DENP Is Nothing Then
            gdtbSNAME_DENP = New DataTable
            Dim dtc(1) As DataColumn
            dtc(0) = gdtbSNAME_DENP.Columns.Add("MAIN", GetType(Integer))
            dtc(1) = gdtbSNAME_DENP.Columns.Add("SUB", GetType(Long))
            gdtbSNAME_DENP.PrimaryKey = dtc
            gdtbSNAME_DENP.Columns.Add("NM", GetType(String))
        End If

        'インデックスの場合その他名マスタのデータをコントロールへセット
        With modH0407MH.gobjSName
            .mintKaisya = gintIni会社
            .fncSQL_DataTable_Index_Get(gdtbSNAME_DENP)
        End With

        '複写
        modH0407MH.mobjDENP_Get.gdtbSNAME = gdtbSNAME_DENP.Clone

        Dim oDv As DataView = gdtbSNAME_DENP.DefaultView
        Dim odrv As DataRowView
        For Each odrv In oDv
            modH0407MH.mobjDENP_Get.gdtbSNAME.ImportRow(odrv.Row)
        Next

    End Sub

    Public Function fncGetNM_MyTable(ByVal dtb As DataTable, ByVal objCD As Object) As String

        'テーブルからコードに対する名称を取得する

        Dim objKey(0) As Object
        Dim drw As DataRow
        Dim strNM As String = C_NM_NG

        If dtb Is Nothing Then
            Return ""
        Else
            objKey(0) = objCD
            drw = dtb.Rows.Find(objKey)
            If Not drw Is Nothing Then
                strNM = drw("NM").ToString
            End If
            Return strNM
        End If

    End Function

End Module


Namespace My.Resources
    
    '''<summary>
    '''  ローカライズされた文字列などを検索するための、厳密に型指定されたリソース クラスです。
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(), _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        '''<summary>
        '''  このクラスで使用されているキャッシュされた ResourceManager インスタンスを返します。
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("H0407MH.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        '''<summary>
        '''  現在のスレッドの CurrentUICulture プロパティをオーバーライドします。
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property
    End Module
End Namespace
