Imports System.IO
Imports System.Reflection
Imports Mono.Data.Sqlite

''' <summary>Starts FrmLP2546 once, as Main does, on a fresh test database (schema.sql and
''' data.sql) in the program folder; every test of the collection shares it.</summary>
Public Class FormFixture
    Implements IDisposable

    Public ReadOnly Form As LP2546.FrmLP2546

    Public Sub New()
        subNewDB("")
        Form = New LP2546.FrmLP2546
        Form.Show()
        subPump()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If Not Form.IsDisposed Then Form.Dispose()
    End Sub
End Class

<CollectionDefinition("LP2546")>
Public Class LP2546Collection
    Implements ICollectionFixture(Of FormFixture)
End Class

Public Module TestHelper

    Public ReadOnly gstrDir As String = AppDomain.CurrentDomain.BaseDirectory

    ''' <summary>Makes LP2546.db from the schema, the test data and strSQL.</summary>
    Public Sub subNewDB(ByVal strSQL As String)
        Dim strFile As String = Path.Combine(gstrDir, "LP2546.db")
        If LP2546.mcnnMate.State = ConnectionState.Open Then LP2546.mcnnMate.Close()
        SqliteConnection.ClearAllPools()
        File.Delete(strFile)
        Using cnn As New SqliteConnection("Data Source=" & strFile)
            cnn.Open()
            Using cmd As New SqliteCommand(File.ReadAllText(Path.Combine(gstrDir, "schema.sql")) & File.ReadAllText(Path.Combine(gstrDir, "data.sql")) & strSQL, cnn)
                cmd.ExecuteNonQuery()
            End Using
        End Using
        If LP2546.gobjCommDB IsNot Nothing AndAlso LP2546.gobjCommDB.mcnnMate.ConnectionString <> "" Then LP2546.gobjCommDB.mcnnMate.Open()
    End Sub

    ''' <summary>Lets the message loop run for a moment.</summary>
    Public Sub subPump(Optional ByVal intMs As Integer = 300)
        Dim dtmEnd As Date = Now.AddMilliseconds(intMs)
        Do
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop While Now < dtmEnd
    End Sub

    Public Function FncCall(ByVal obj As Object, ByVal strName As String, ParamArray args() As Object) As Object
        Return obj.GetType().GetMethod(strName, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).Invoke(obj, args)
    End Function

    ''' <summary>Answers the next dialog of type T (that fncIs accepts) that opens (a modal one
    ''' blocks the caller) with subAction, from a timer.</summary>
    Public Sub subAnswer(Of T As Form)(ByVal subAction As Action(Of T), Optional ByVal fncIs As Func(Of Form, Boolean) = Nothing)
        Dim tmr As New Timer With {.Interval = 50}
        AddHandler tmr.Tick, Sub()
                                 For Each frm As Form In Application.OpenForms
                                     If TypeOf frm Is T AndAlso frm.Visible AndAlso (fncIs Is Nothing OrElse fncIs(frm)) Then
                                         tmr.Stop()
                                         subAction(CType(frm, T))
                                         Exit For
                                     End If
                                 Next
                             End Sub
        tmr.Start()
    End Sub

    ''' <summary>Answers the next message box with OK and gives back its text.</summary>
    Public Function FncAnswerMsgBox() As Func(Of String)
        Dim strText As String = Nothing
        Dim tmr As New Timer With {.Interval = 50}
        AddHandler tmr.Tick, Sub()
                                 For Each frm As Form In Application.OpenForms
                                     If frm.GetType().Name = "MessageBoxForm" AndAlso frm.Visible Then
                                         tmr.Stop()
                                         strText = CStr(frm.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(frm))
                                         frm.DialogResult = DialogResult.OK
                                         Exit For
                                     End If
                                 Next
                             End Sub
        tmr.Start()
        Return Function() strText
    End Function

    ''' <summary>The message line of the main window's key panel.</summary>
    Public Function FncPanelMsg(ByVal frm As LP2546.FrmLP2546) As String
        Return frm.CntFP.Controls.OfType(Of Label)().First().Text
    End Function

    ''' <summary>The texts of a panel's controls, in order.</summary>
    Public Function FncLabels(ByVal ctl As Control) As List(Of String)
        Dim lst As New List(Of String)
        For Each c As Control In ctl.Controls
            lst.Add(c.Text)
        Next
        Return lst
    End Function

End Module

Public Module DialogHelper

    ''' <summary>Answers the next save dialog: saves as strFile, or cancels when it is Nothing.</summary>
    Public Sub subAnswerSave(ByVal strFile As String)
        subAnswer(Of Form)(Sub(frm)
                               Dim fld As FieldInfo = frm.GetType().GetField("owner", BindingFlags.Instance Or BindingFlags.NonPublic)
                               Dim dlg As FileDialog = TryCast(fld?.GetValue(frm), FileDialog)
                               Dim fncField = Function(strName As String) GetType(FileDialog).GetField(strName, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(dlg)
                               If strFile Is Nothing Then
                                   CType(fncField("cancelButton"), Button).PerformClick()
                               Else
                                   CType(fncField("fileNameComboBox"), ComboBox).Text = strFile
                                   CType(fncField("openSaveButton"), Button).PerformClick()
                               End If
                           End Sub, Function(frm) frm.GetType().Name = "DialogForm")
    End Sub

End Module
