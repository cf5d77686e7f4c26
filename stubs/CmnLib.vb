' Stand-in for the maker's common library: the common DB object behind gobjCommDB (settings,
' connection, messages, log, save dialog), the master objects, and the date helper behind
' gobj日付管理. Written from the program's calls, with only the members it uses.
Imports System.IO
Imports System.Data.OracleClient
Imports System.Xml.Serialization

Namespace CmnLib

    ''' <summary>The common settings file INI\共通設定.xml under the program folder.</summary>
    Public Class cls初期設定
        Public Xml会社 As String = "1"
        Public Xml店舗 As String = "0"
        Public Xml名称 As String = ""
        Public Xml端末 As String = "0"
        Public Xml端末名称 As String = ""
        Public Xml担当者 As String = "0"
        Public Xml複数起動 As String = "0"
        Public Xmlオラクル As String = ""
        Public XmlCSV_READ_PATH As String = ""
        Public XmlCSV_READ_PATHLast As String = ""
        Public XmlCSV_READ_Last As String = "0"
        Public XmlCSV_WRITE_PATH As String = ""
        Public XmlCSV_WRITE_PATHLast As String = ""
        Public XmlCSV_WRITE_Last As String = "0"
        Public XmlEXCEL_PATH As String = ""
        Public XmlPDF_PATH As String = ""
        Public XmlLOG_PATH As String = "LOG"
        Public XmlLOG As String = "0"
        Public Xml端末Level As String = "0"
        Public Xml担当Level As String = "0"
        Public XmlメンテMode As String = "0"
        Public Xml実行チェック As String = "False"
        Public XmlSuperPassWord As String = "0"
        Public XmlPrintNo As String = "0"
        Public Xml検索 As String = "0"
        Public Xml処理店舗 As String = "0"
        Public Xml週開始曜日 As String = "1"
        Public Xmlプリンター As String = ""
        Public Xml合計検証 As String = "0"
        Public Xml複数実行 As String = "0"
        Public Xml履歴実行 As String = "0"
        Public XmlMATE As String = "0"
        Public Xml発仕分配 As String = "0"
        Public Xml伝票変更Pass As String = "0"
        Public Xml伝票削除Pass As String = "0"
        Public Xml下代表示 As String = "0"
    End Class

    Public Class clsCommDB
        Public mstrPATH As String = ""
        Public Xml初期設定 As New cls初期設定
        Public mcnnMate As New OracleConnection
        Public mintSYSDATE As Integer
        Public mintSYSDATE_Time As Integer
        Public mstrMsg_1 As String = ""
        Public mbln起動終了No_Log As Boolean
        Public mintPrintSEQ_999 As Integer

        Public mstrCSV_Write_Title As String = ""
        Public mstrCSV_Write_Path As String = ""
        Public mstrCSV_Write_Name As String = ""
        Public mstrCSV_Write_Filter As String = ""
        Public mstrCSV_Write_Filter_Chk As String = ""
        Public mstrCSV_Write_File_Name As String = ""
        ''' <summary>0: ready to write, 1: the file can't be written, 9: cancelled.</summary>
        Public mintCSV_Write_Status As Integer

        Private ReadOnly mserializer As New XmlSerializer(GetType(cls初期設定))

        Private ReadOnly Property mstrIniFile As String
            Get
                Return Path.Combine(mstrPATH, "INI", "共通設定.xml")
            End Get
        End Property

        ''' <summary>Reads the common settings; False when the file is missing or unreadable.</summary>
        Public Function pfc共通開始(ByVal frmCaller As Form) As Boolean
            Try
                Using sr As New StreamReader(mstrIniFile)
                    Xml初期設定 = CType(mserializer.Deserialize(sr), cls初期設定)
                End Using
                Return True
            Catch ex As Exception
                psbログ出力ERR("pfc共通開始", ex.Message, ex)
                Return False
            End Try
        End Function

        ''' <summary>Opens mcnnMate on the connection string in Xmlオラクル, where |DataDirectory|
        ''' stands for the program folder.</summary>
        Public Function pfcDBOpen() As Boolean
            Try
                mcnnMate.ConnectionString = Xml初期設定.Xmlオラクル.Replace("|DataDirectory|", mstrPATH)
                mcnnMate.Open()
                Return True
            Catch ex As Exception
                psbログ出力ERR("pfcDBOpen", ex.Message, ex)
                Return False
            End Try
        End Function

        Public Sub pfcGetSysdate()
            Dim dtmNow As Date = Now
            mintSYSDATE = CInt(dtmNow.ToString("yyyyMMdd"))
            mintSYSDATE_Time = CInt(dtmNow.ToString("HHmmss"))
        End Sub

        ''' <summary>Reads the first message numbered intFrom to intTo into mstrMsg_1.</summary>
        Public Function FncGET_MSG(ByVal intFrom As Integer, ByVal intTo As Integer) As Boolean
            Try
                Using cmd As New OracleCommand("SELECT MSG FROM MSG WHERE NO BETWEEN :F AND :T ORDER BY NO", mcnnMate)
                    cmd.Parameters.Add(New OracleParameter("F", intFrom))
                    cmd.Parameters.Add(New OracleParameter("T", intTo))
                    Dim objMsg As Object = cmd.ExecuteScalar()
                    If objMsg Is Nothing OrElse IsDBNull(objMsg) Then Return False
                    mstrMsg_1 = CStr(objMsg)
                    Return True
                End Using
            Catch ex As Exception
                psbログ出力ERR("FncGET_MSG", ex.Message, ex)
                Return False
            End Try
        End Function

        ''' <summary>Appends one line to ERR.log in the log folder (XmlLOG_PATH, under the program
        ''' folder when relative).</summary>
        Public Sub psbログ出力ERR(ByVal strPGMID As String, ByVal strMsg As String, ByVal ex As Exception)
            Dim strDir As String = Path.Combine(mstrPATH, Xml初期設定.XmlLOG_PATH)
            Directory.CreateDirectory(strDir)
            Dim strLine As String = Format(Now, "yyyy/MM/dd HH:mm:ss") & vbTab & strPGMID & vbTab & Replace(strMsg, vbCrLf, " ")
            If ex IsNot Nothing Then strLine &= vbTab & ex.Message
            File.AppendAllText(Path.Combine(strDir, "ERR.log"), strLine & Environment.NewLine)
        End Sub

        ''' <summary>Writes the settings back to the common settings file.</summary>
        Public Sub psb共通終了()
            Using sw As New StreamWriter(mstrIniFile, False)
                mserializer.Serialize(sw, Xml初期設定)
            End Using
        End Sub

        ''' <summary>Asks where to write; sets mstrCSV_Write_File_Name and mintCSV_Write_Status.</summary>
        Public Sub pfcCSV_Write_Main()
            Using dlg As New SaveFileDialog
                dlg.Title = mstrCSV_Write_Title
                dlg.InitialDirectory = mstrCSV_Write_Path
                dlg.FileName = mstrCSV_Write_Name
                dlg.Filter = mstrCSV_Write_Filter
                dlg.OverwritePrompt = False
                If dlg.ShowDialog() <> DialogResult.OK Then
                    mintCSV_Write_Status = 9
                    Exit Sub
                End If
                mstrCSV_Write_File_Name = dlg.FileName
            End Using
            If mstrCSV_Write_Filter_Chk <> "" AndAlso Not mstrCSV_Write_File_Name.ToUpper.EndsWith(mstrCSV_Write_Filter_Chk.ToUpper) Then
                mstrCSV_Write_File_Name &= mstrCSV_Write_Filter_Chk
            End If
            Try
                Using fs As New FileStream(mstrCSV_Write_File_Name, FileMode.OpenOrCreate, FileAccess.Write)
                End Using
                mintCSV_Write_Status = 0
            Catch ex As Exception
                mintCSV_Write_Status = 1
            End Try
        End Sub
    End Class

    ''' <summary>What every master object holds: the connection and the common DB object.</summary>
    Public Class clsMaster
        Public mcnnMate As OracleConnection
        Public mobjcommDB As clsCommDB

        Protected Function FncTable(ByVal strSQL As String, ParamArray prm() As OracleParameter) As DataTable
            Dim dtb As New DataTable
            Using cmd As New OracleCommand(strSQL, mcnnMate)
                cmd.Parameters.AddRange(prm)
                Using drd As OracleDataReader = cmd.ExecuteReader()
                    dtb.Load(drd)
                End Using
            End Using
            Return dtb
        End Function
    End Class

    ''' <summary>Store master TENPO.</summary>
    Public Class clsTenpo
        Inherits clsMaster
        Public mintKAISYA As Integer

        ''' <summary>Adds the company's stores with codes intFrom to intTo, as TENPOCD and TENPONM.</summary>
        Public Sub Fnc店舗をDataTableへ(ByVal dtb As DataTable, ByVal intFrom As Integer, ByVal intTo As Integer)
            For Each dr As DataRow In FncTable("SELECT CD, NM FROM TENPO WHERE KAISYA = :K AND CD BETWEEN :F AND :T ORDER BY CD",
                                              New OracleParameter("K", mintKAISYA), New OracleParameter("F", intFrom), New OracleParameter("T", intTo)).Rows
                Dim drNew As DataRow = dtb.NewRow()
                drNew("TENPOCD") = dr("CD")
                drNew("TENPONM") = dr("NM")
                dtb.Rows.Add(drNew)
            Next
        End Sub
    End Class

    ''' <summary>Product master SYOHN.</summary>
    Public Class clsSyohn
        Inherits clsMaster
        Public mintSyohnTenpoLock As Integer
    End Class

    Public Structure udtSNAME
        Public mintKAISYA As Integer
        Public mintMAIN As Integer
        Public mlngSUB As Long
        Public mdecVALUE1 As Decimal
        Public mdecVALUE2 As Decimal
    End Structure

    ''' <summary>Name master SNAME (main 6 sizes, 8 colours, 999 options).</summary>
    Public Class clsSNAME
        Inherits clsMaster
        Public mudtSNAME(0) As udtSNAME

        ''' <summary>Reads the row keyed by company, main and sub of mudtSNAME(0); False when none.</summary>
        Public Function fncその他名_get() As Boolean
            With mudtSNAME(0)
                Dim dtb As DataTable = FncTable("SELECT VALUE1, VALUE2 FROM SNAME WHERE KAISYA = :K AND MAIN = :M AND SUB = :S",
                                                New OracleParameter("K", .mintKAISYA), New OracleParameter("M", .mintMAIN), New OracleParameter("S", .mlngSUB))
                If dtb.Rows.Count = 0 Then Return False
                .mdecVALUE1 = CDec(dtb.Rows(0)("VALUE1"))
                .mdecVALUE2 = CDec(dtb.Rows(0)("VALUE2"))
            End With
            Return True
        End Function
    End Class

    Public Structure udtSYSTM
        Public mintKAISYA As Integer
        Public mintHASU As Integer
        Public mintHAJIME As Integer
        Public mintSIME As Integer
    End Structure

    ''' <summary>System master SYSTM (rounding, first month of the year, closing day).</summary>
    Public Class clsSystm
        Inherits clsMaster
        Public mudtSYSTM(0) As udtSYSTM

        Public Sub subシステム_Clear_All()
            ReDim mudtSYSTM(0)
        End Sub

        Public Function fncシステム_get() As Boolean
            With mudtSYSTM(0)
                Dim dtb As DataTable = FncTable("SELECT HASU, HAJIME, SIME FROM SYSTM WHERE KAISYA = :K", New OracleParameter("K", .mintKAISYA))
                If dtb.Rows.Count = 0 Then Return False
                .mintHASU = CInt(dtb.Rows(0)("HASU"))
                .mintHAJIME = CInt(dtb.Rows(0)("HAJIME"))
                .mintSIME = CInt(dtb.Rows(0)("SIME"))
            End With
            Return True
        End Function
    End Class

    ''' <summary>Week and closing-month ranges of a yyyyMMdd date.</summary>
    Public Class cls日付管理
        ''' <summary>First day of the week, 1 Sunday to 7 Saturday.</summary>
        Public mint週開始 As Integer = 1
        Public mint期首 As Integer
        ''' <summary>Closing day of the month.</summary>
        Public mint締日 As Integer
        Public mintStartDate As Integer
        Public mintEndDate As Integer
        Public mintStart週日付 As Integer
        Public mintEnd週日付 As Integer
        Public mintStart月日付 As Integer
        Public mintEnd月日付 As Integer

        Private Shared Function FncDate(ByVal intDate As Integer) As Date
            Return Date.ParseExact(intDate.ToString("00000000"), "yyyyMMdd", Nothing)
        End Function

        Private Shared Function FncInt(ByVal dtm As Date) As Integer
            Return CInt(dtm.ToString("yyyyMMdd"))
        End Function

        ''' <summary>The week holding mintStartDate.</summary>
        Public Function Fnc日付範囲取得() As Boolean
            Dim dtm As Date = FncDate(mintStartDate)
            Dim dtmStart As Date = dtm.AddDays(-((CInt(dtm.DayOfWeek) + 1 - mint週開始 + 7) Mod 7))
            mintStart週日付 = FncInt(dtmStart)
            mintEnd週日付 = FncInt(dtmStart.AddDays(6))
            Return True
        End Function

        ''' <summary>The month, closed on mint締日 (1 to 27; otherwise the calendar month), holding
        ''' mintStartDate.</summary>
        Public Function Fnc年月範囲取得() As Boolean
            Dim dtm As Date = FncDate(mintStartDate)
            Dim dtmStart As Date
            Dim dtmEnd As Date
            If mint締日 < 1 OrElse mint締日 > 27 Then
                dtmStart = New Date(dtm.Year, dtm.Month, 1)
                dtmEnd = dtmStart.AddMonths(1).AddDays(-1)
            Else
                dtmEnd = New Date(dtm.Year, dtm.Month, mint締日)
                If dtm.Day > mint締日 Then dtmEnd = dtmEnd.AddMonths(1)
                dtmStart = dtmEnd.AddMonths(-1).AddDays(1)
            End If
            mintStart月日付 = FncInt(dtmStart)
            mintEnd月日付 = FncInt(dtmEnd)
            Return True
        End Function
    End Class

End Namespace
