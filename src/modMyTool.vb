''' <summary>
''' Module modMyTool converts between tax-exclusive and tax-inclusive amounts, picks a printer name,
''' pops up a calendar for a date field, and offers small parsing and Shift_JIS byte-width helpers.
''' Both tax functions follow the same path: department master, then tax-rate master, then the
''' shared calculator gobj共通TAX. They pass data through fields of the shared objects gobjBumon,
''' gobjTaxmf, gobj共通TAX and gobj共通JAN rather than through arguments. Every call overwrites those
''' fields, so each function fills the inputs first and then reads the outputs.
''' </summary>
Module modMyTool

    ''' <summary>
    ''' An intBumon of zero or less skips the department lookup and uses tax-rate number 1. If any
    ''' lookup fails, a warning is shown and the amount is still calculated, with a rate of 0.
    ''' </summary>
    Public Function fncGet税込額(ByVal dec税抜額 As Decimal, ByVal int端数処理 As Integer, ByVal intBumon As Integer,
                                 ByVal intDate As Integer) As Decimal

        '部門に対する消費税率取得

        '外税で、消費税計算

        Dim intTax率No As Integer = 1 'デフォルト = 1
        Dim decTax消費税率 As Decimal = 0
        Dim blnOK As Boolean = True
        Dim strErr As String

        ' If the department lookup fails, blnOK stays False, so the tax-rate master is not read
        ' and the rate remains 0.
        If intBumon > 0 Then
            '部門マスタから消費税率番号を求める
            gobjBumon.mudtBUMON = New clsBUMON.mclsBUMON.Data(0) {}
            gobjBumon.mudtBUMON(0).mintKAISYA = gintIni会社
            gobjBumon.mudtBUMON(0).mintCD = intBumon
            blnOK = gobjBumon.fnc部門_get()
            If blnOK Then
                intTax率No = gobjBumon.mudtBUMON(0).mintTAXNO
            End If

        End If

        If blnOK Then
            '消費税率マスタから消費税率を求める
            gobjTaxmf.mudtTAXMF = New clsTAXMF.mclsTAXMF.Data(0) {}

            With gobjTaxmf
                .mintKAISYA = gintIni会社
                .mintCD = intTax率No
                blnOK = .fncTAXMF_Check()

                If blnOK Then

                    ' The two dates are compared as plain integers, so intDate must use the same
                    ' encoding as mintZDATE. For example, with mintZDATE 20191001, an intDate of
                    ' 20190930 takes RITU1 and 20191001 takes RITU2. A mintZDATE of 0 means RITU1
                    ' is always used.
                    If .mintZDATE = 0 Or .mintZDATE > intDate Then
                        decTax消費税率 = .mdecRITU1

                    Else
                        decTax消費税率 = .mdecRITU2

                    End If
                End If

            End With

        End If

        ' The failure is only reported to the user; the calculation below still runs with
        ' decTax消費税率 = 0.
        If blnOK = False Then
            strErr = "税率の取得失敗。 税率 = 0"
            MessageBox.Show(strErr, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If


        '税込金額計算
        With gobj共通TAX
            .mdecTAXOutData = dec税抜額             '税抜き額
            .mintInType = int端数処理
            ' mintInKeta is set on every call because gobj共通TAX is shared and would otherwise keep
            ' the previous caller's value.
            .mintInKeta = 0

            .mintTAX = decTax消費税率
            Call .subTAXIN()

        End With

        ' subTAXIN writes its result into mdecTAXInData, which is read back here.
        Return gobj共通TAX.mdecTAXInData


    End Function

    ''' <summary>
    ''' This is the reverse of fncGet税込額. It uses the same rate lookup and fallbacks, but feeds the
    ''' tax-inclusive amount into mdecTAXInData and calls subTAXOut.
    ''' </summary>
    Public Function fncGet税抜額(ByVal dec税込額 As Decimal, ByVal int端数処理 As Integer, ByVal intBumon As Integer,
                                ByVal intDate As Integer) As Decimal

        Dim intTax率No As Integer = 1 'デフォルト = 1
        Dim decTax消費税率 As Decimal = 0
        Dim blnOK As Boolean = True
        Dim strErr As String

        If intBumon > 0 Then
            '部門マスタから消費税率番号を求める
            gobjBumon.mudtBUMON = New clsBUMON.mclsBUMON.Data(0) {}
            gobjBumon.mudtBUMON(0).mintKAISYA = gintIni会社
            gobjBumon.mudtBUMON(0).mintCD = intBumon
            blnOK = gobjBumon.fnc部門_get()
            If blnOK Then
                intTax率No = gobjBumon.mudtBUMON(0).mintTAXNO
            End If

        End If

        If blnOK Then
            '消費税率マスタから消費税率を求める
            gobjTaxmf.mudtTAXMF = New clsTAXMF.mclsTAXMF.Data(0) {}

            With gobjTaxmf
                .mintKAISYA = gintIni会社
                .mintCD = intTax率No
                blnOK = .fncTAXMF_Check()

                If blnOK Then

                    ' Same date rule as in fncGet税込額: a zero mintZDATE or one later than intDate
                    ' selects RITU1.
                    If .mintZDATE = 0 Or .mintZDATE > intDate Then
                        decTax消費税率 = .mdecRITU1

                    Else
                        decTax消費税率 = .mdecRITU2

                    End If
                End If

            End With

        End If

        ' As above, a failed lookup warns the user and then continues with a rate of 0.
        If blnOK = False Then
            strErr = "税率の取得失敗。 税率 = 0"
            MessageBox.Show(strErr, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If

        '税抜き金額計算
        With gobj共通TAX
            .mdecTAXInData = dec税込額             '税込額
            .mintInType = int端数処理
            .mintInKeta = 0

            .mintTAX = decTax消費税率
            Call .subTAXOut()

        End With

        ' subTAXOut leaves the tax-exclusive result in mdecTAXOutData.
        Return gobj共通TAX.mdecTAXOutData

    End Function

    ''' <summary>
    ''' Installed printers are checked in order of preference: strMyPrinter first, then
    ''' gstrIniプリンター, then the system default. If none of these is installed and no default is
    ''' found, the function returns "".
    ''' </summary>
    Public Function fncCheckPrinter(ByVal strMyPrinter As String) As String

        '優先するプリンタ名の存在を確認する
        'ないなら、初期値(INI)プリンタ名の存在を確認して返す
        'どちらもないなら、デフォルトプリンタ名を返す

        Dim strDefault As String = ""
        Dim blnExist_INI As Boolean = False
        Dim strインストールされたプリンタ名 As String

        Dim oPrinterSettings As New System.Drawing.Printing.PrinterSettings

        'インストールされているプリンタ名をすべて取得する
        For Each strインストールされたプリンタ名 In System.Drawing.Printing.PrinterSettings.InstalledPrinters

            'すべてについて
            'デフォルトプリンタ名を取得する
            oPrinterSettings.PrinterName = strインストールされたプリンタ名

            ' IsDefaultPrinter refers to whatever PrinterName was just assigned, so the name must
            ' be set before this check.
            If oPrinterSettings.IsDefaultPrinter Then
                strDefault = strインストールされたプリンタ名
            End If

            'すべてについて
            'IniプリンタがあればINI名を返す
            If strインストールされたプリンタ名 = gstrIniプリンター Then
                blnExist_INI = True
            End If

            'すべてについて
            '優先するプリンターがあれば、それを返す
            If strインストールされたプリンタ名 = strMyPrinter Then
                ' Returning here stops the loop early; the default and INI flags may then be
                ' incomplete, but they are no longer needed.
                Return strMyPrinter
            End If

        Next

        'Ini名があればそれ
        If blnExist_INI Then
            Return gstrIniプリンター
        End If


        'ないならデフォルトプリンタ名
        Return strDefault

    End Function

    ''' <summary>
    ''' The function returns False at once when the control is disabled, since Exit Function leaves
    ''' the default False. Otherwise it returns whether the user confirmed a date in the dialog.
    ''' </summary>
    Public Function fncShowCalendar(sender As Object, Optional owner As IWin32Window = Nothing) As Boolean

        'カレンダーの表示

        Dim ctrl As Control
        Dim objForm As FrmMCalendar.mFrmMCalendar
        Dim blnExist As Boolean
        Dim pt As Point

        ctrl = CType(sender, Control)
        If ctrl.Enabled = False Then Exit Function

        objForm = New FrmMCalendar.mFrmMCalendar()
        objForm.Text = "年月日の選択"


        ' Point (0, Height) in the control's own coordinates is its bottom-left corner, so the
        ' dialog opens just below the field.
        pt = ctrl.PointToScreen(New Point(0, ctrl.Height))

        objForm.Location = pt
        objForm.Ini週開始曜日 = gintIni週開始曜日

        'フォームの初期表示
        '数値コントロール
        blnExist = IsDate(Format(Val(Replace(ctrl.Text, "/", "")), "0000/00/00"))
        ' The text without "/" is read as yyyyMMdd; text with no leading digits reads as 0. A value
        ' that is not a valid date falls back to gintSTART_Date.
        If blnExist Then
            objForm.mclMCalender1.SelectionEnd = Format(Format(Val(Replace(ctrl.Text, "/", "")), "0000/00/00"), "")
        Else
            objForm.mclMCalender1.SelectionEnd = Format(gintSTART_Date, "0000/00/00")
        End If

        ' ShowDialog blocks until the form closes, so the output fields can be read straight after
        ' it.
        objForm.ShowDialog(owner)

        If objForm.mblnOutFlag = True Then
            ' The date is written back as yyyy/MM/dd, which the parse above accepts again on the
            ' next call.
            ctrl.Text = Format(objForm.mdtmOutDate, "yyyy/MM/dd")
        End If

        fncShowCalendar = objForm.mblnOutFlag
        ' Forms shown with ShowDialog are not disposed when they close, so the form is disposed
        ' here once its output has been read.
        objForm.Dispose()
 
    End Function

    ''' <summary>
    ''' Values other than 0, 1 and 2 return "".
    ''' </summary>
    Public Function fncGetTaxName(ByVal intTax As Integer) As String

        fncGetTaxName = ""

        Select Case intTax
            Case 0
                fncGetTaxName = "外税"
            Case 1
                fncGetTaxName = "内税"
            Case 2
                fncGetTaxName = "非課税"
        End Select

    End Function

    ''' <summary>
    ''' Nothing becomes "0". Otherwise commas and backslashes are removed, so "\1,234" becomes
    ''' "1234".
    ''' </summary>
    Public Function fncCheckNothing(ByVal objValue As Object) As String

        Dim strValue As String = ""

        If objValue Is Nothing Then
            Return "0"
        Else
            strValue = Replace(objValue.ToString, ",", "")
            strValue = Replace(strValue, "\", "")
            Return strValue

        End If

    End Function

    ''' <summary>
    ''' A blank or whitespace-only string gives 0. Commas, slashes and colons are removed before
    ''' CInt, so "1,234" gives 1234 and "12:30" gives 1230. Any other non-numeric text makes CInt
    ''' throw.
    ''' </summary>
    Public Function fncCheck_CInt(ByVal strValue As String) As Integer

        If Trim(strValue) = "" Then
            Return 0
        Else
            Dim strTemp As String = Replace(strValue, ",", "")
            strTemp = Replace(strTemp, "/", "")
            strTemp = Replace(strTemp, ":", "")

            Return CInt(strTemp)

        End If

    End Function

    ''' <summary>
    ''' Same rules as fncCheck_CInt, but the result is a Long.
    ''' </summary>
    Public Function fncCheck_CLng(ByVal strValue As String) As Long

        If Trim(strValue) = "" Then
            Return 0
        Else
            Dim strTemp As String = Replace(strValue, ",", "")
            strTemp = Replace(strTemp, "/", "")
            strTemp = Replace(strTemp, ":", "")

            Return CLng(strTemp)

        End If

    End Function

    Public Function fncCheckJAN_Tool(ByVal strJanValue As String, ByVal blnChk_Cancel As Boolean) As Boolean

        Dim blnOK As Boolean = False
        Dim strErr As String = ""

        ' OrElse keeps CLng from running on "". Non-numeric text still makes CLng throw.
        If strJanValue = "" OrElse CLng(strJanValue) = 0 Then
            strErr = "商品コードの入力がありません"
        Else
            gobj共通JAN.mlngInJAN = CLng(strJanValue)
            blnOK = gobj共通JAN.fncＪＡＮ_Chk()
            If blnOK Then
                blnOK = True
            Else
                strErr = "商品コードのチェックディジット エラー"
            End If
        End If

        ' blnChk_Cancel only suppresses the message box; the return value still reflects the
        ' check.
        If strErr = "" OrElse blnChk_Cancel Then
            'エラーなし、またはキャンセル指定の場合はメッセージを表示しない
        Else
            MessageBox.Show(strErr, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If

        Return blnOK

    End Function

    ''' <summary>
    ''' Pads with spaces up to intWidth Shift_JIS bytes. For example, "あA" (3 bytes) at width 5
    ''' gives "あA" plus two spaces. Longer strings are returned unchanged, not cut.
    ''' </summary>
    Public Function fncPadRightByte(ByVal strValue As String, ByVal intWidth As Integer) As String
        'VBのLeftとはすこし違い、半角１、全角２の文字数
        Dim intLen As Integer
        ' Concatenating with "" turns Nothing into "", so Nothing at width 3 gives three spaces.
        fncPadRightByte = "" & strValue
        intLen = Text.Encoding.GetEncoding("Shift_JIS").GetByteCount("" & strValue)
        If intWidth > intLen Then
            fncPadRightByte = "" & strValue & Space(intWidth - intLen)
        End If
    End Function

    ''' <summary>
    ''' The result is the longest prefix of strSource that fits within intWidth Shift_JIS bytes.
    ''' Nothing returns "".
    ''' </summary>
    Public Function fncTrimByteSize(ByVal strSource As String, ByVal intWidth As Integer) As String
        Dim intOriginal As Integer
        Dim intLen As Integer
        Dim strData As String = strSource
        Dim i As Integer

        If strSource Is Nothing Then
            Return ""
        End If

        intOriginal = strSource.Length

        ' Drops one character at a time from the end until the byte count fits. "あいう" (6 bytes) at
        ' width 5 gives "あい"; a width below the first character's bytes gives "".
        For i = intOriginal To 0 Step -1
            strData = strSource.Substring(0, i)
            intLen = Text.Encoding.GetEncoding("Shift_JIS").GetByteCount(strData)
            If intLen <= intWidth Then Exit For
        Next i

        Return strData

    End Function

End Module
