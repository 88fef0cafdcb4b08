Imports System.Collections.Concurrent
Imports System.IO
Imports System.Threading
Imports System.Windows.Forms

' What the tests share: one UI thread for the forms, a fresh database file for each test that needs
' one, and a closer for the message boxes and dialogs that a job opens on its way.
Friend Module Ui

    Private ReadOnly Work As New BlockingCollection(Of Action)
    Private ReadOnly UiThread As Thread = StartUiThread()

    Private Function StartUiThread() As Thread
        Dim t As New Thread(Sub()
                                For Each item As Action In Work.GetConsumingEnumerable()
                                    item()
                                Next
                            End Sub)
        t.IsBackground = True
        t.SetApartmentState(ApartmentState.STA)
        t.Start()
        Return t
    End Function

    ' Runs body on the UI thread and rethrows what it threw. Mono's Windows Forms keeps every window
    ' on the thread that made it, so all forms of the run are made on this one thread.
    Public Sub Run(ByVal body As Action)
        Dim failure As Exception = Nothing
        Using done As New ManualResetEventSlim()
            Work.Add(Sub()
                         Try
                             body()
                         Catch ex As Exception
                             failure = ex
                         Finally
                             done.Set()
                         End Try
                     End Sub)
            done.Wait()
        End Using
        If failure IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub

    ' Disposes the forms an earlier test left open, so that each test starts with none (the shared
    ' windows of My.Forms are then made anew).
    Public Sub ResetForms()
        If Thread.CurrentThread IsNot UiThread Then
            Run(AddressOf ResetForms)
            Return
        End If
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If Not f.IsDisposed Then f.Dispose()
        Next
    End Sub

    ' Points the SQL Server stand-in at a new, empty database file and drops the helpers' connection.
    Public Function FreshDatabase() As String
        Dim file As String = Path.Combine(Path.GetTempPath(), "apptest-" & Guid.NewGuid().ToString("N") & ".sqlite")
        Environment.SetEnvironmentVariable("APP_SQLITE_DB", file)
        DataTools.Connection = Nothing
        DataTools.UpdateLanguage()
        Return file
    End Function

    ' The text of a message box (Mono keeps it in a field of its message box form), else the caption.
    Public Function MessageOf(ByVal dialog As Form) As String
        Dim field = dialog.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Return If(field Is Nothing, dialog.Text, CStr(field.GetValue(dialog)))
    End Function

    ' Fills in the file name of an open Mono file dialog and presses its Save or Open button.
    Public Sub AnswerFileDialog(ByVal dialog As Form, ByVal fileName As String)
        Dim all As New List(Of Control)
        Dim walk As Action(Of Control) = Nothing
        walk = Sub(c As Control)
                   all.Add(c)
                   For Each child As Control In c.Controls
                       walk(child)
                   Next
               End Sub
        walk(dialog)
        all.OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown AndAlso c.Visible AndAlso c.GetType() Is GetType(ComboBox)).Text = fileName
        all.OfType(Of Button)().First(Function(b) New String() {"Save", "&Save", "Open", "&Open"}.Contains(b.Text)).PerformClick()
    End Sub

    ' While a job runs on the UI thread, closes every form that opens over the ones open at the
    ' start (message boxes, dialogs), after answer has seen it, and records their captions.
    Public Function CloseDialogs(ByVal body As Action, Optional ByVal answer As Action(Of Form) = Nothing) As List(Of String)
        Dim seen As New List(Of String)
        Dim before As New HashSet(Of Form)(Application.OpenForms.Cast(Of Form)())
        Dim timer As New System.Windows.Forms.Timer With {.Interval = 150}
        AddHandler timer.Tick, Sub()
                                   For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                       If Not before.Contains(f) AndAlso f.Visible AndAlso f.Modal Then
                                           seen.Add(f.GetType().Name & ": " & f.Text)
                                           If answer IsNot Nothing Then answer(f)
                                           If Not f.IsDisposed AndAlso f.Visible Then f.Close()
                                       End If
                                   Next
                               End Sub
        timer.Start()
        Try
            body()
        Finally
            timer.Stop()
            timer.Dispose()
        End Try
        Return seen
    End Function

End Module

' The base of the test classes: xunit makes one instance a test, so every test starts with no form
' left open by the one before.
Public MustInherit Class UiTest

    Protected Sub New()
        Ui.ResetForms()
    End Sub

End Class
