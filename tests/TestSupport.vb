Imports System.Collections.Concurrent
Imports System.Runtime.ExceptionServices
Imports System.Threading

' The program's files live in one Data folder under Application.StartupPath, so tests run one at a
' time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Test plumbing: one thread that owns every form the tests make, answers to modal dialogs, and a
''' fresh Data folder under the test host's start folder.
''' </summary>
Public Module TestSupport

    Private ReadOnly uiQueue As New BlockingCollection(Of Action)
    Private uiThread As Thread

    ''' <summary>
    ''' Runs the action on the UI thread and rethrows what it threw.
    ''' </summary>
    Public Sub OnUi(ByVal action As Action)
        If uiThread Is Nothing Then
            uiThread = New Thread(Sub()
                                      For Each queued As Action In uiQueue.GetConsumingEnumerable()
                                          queued()
                                      Next
                                  End Sub)
            uiThread.IsBackground = True
            uiThread.SetApartmentState(ApartmentState.STA)
            uiThread.Start()
        End If
        Dim failure As ExceptionDispatchInfo = Nothing
        Using done As New ManualResetEventSlim
            uiQueue.Add(Sub()
                            Try
                                action()
                            Catch ex As Exception
                                failure = ExceptionDispatchInfo.Capture(ex)
                            End Try
                            done.Set()
                        End Sub)
            done.Wait()
        End Using
        If failure IsNot Nothing Then failure.Throw()
    End Sub

    ''' <summary>
    ''' Once a visible form matching the test opens (a modal dialog the code under test shows),
    ''' calls respond with it, once. Must be called on the UI thread, before the dialog opens.
    ''' </summary>
    Public Sub WhenShown(ByVal matches As Func(Of Form, Boolean), ByVal respond As Action(Of Form))
        Dim timer As New System.Windows.Forms.Timer
        timer.Interval = 100
        AddHandler timer.Tick, Sub()
                                   For Each open As Form In Application.OpenForms
                                       If open.Visible AndAlso matches(open) Then
                                           timer.Stop()
                                           respond(open)
                                           Exit For
                                       End If
                                   Next
                               End Sub
        timer.Start()
    End Sub

    Public Sub WhenShown(Of T As Form)(ByVal respond As Action(Of T))
        WhenShown(Function(f) TypeOf f Is T, Sub(f) respond(CType(f, T)))
    End Sub

    ''' <summary>
    ''' Answers the next message box by clicking its button with that text, and records its
    ''' message in messages.
    ''' </summary>
    Public Sub AnswerMessage(ByVal buttonText As String, Optional ByVal messages As List(Of String) = Nothing)
        WhenShown(Function(f) f.GetType().Name = "MessageBoxForm",
                  Sub(f)
                      If messages IsNot Nothing Then
                          messages.Add(CStr(f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f)))
                      End If
                      For Each control As Control In f.Controls
                          If TypeOf control Is Button AndAlso control.Text = buttonText Then
                              CType(control, Button).PerformClick()
                          End If
                      Next
                  End Sub)
    End Sub

    ''' <summary>
    ''' Calls a private member of the object, such as a form's event handler.
    ''' </summary>
    Public Function CallPrivate(ByVal target As Object, ByVal name As String, ParamArray args() As Object) As Object
        Return target.GetType().GetMethod(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(target, args)
    End Function

    ''' <summary>
    ''' Writes an executable shell script, in a folder of its own, that sends the output of the
    ''' given shell line to a record WaitForRecord reads.
    ''' </summary>
    Public Function RecordingCommand(ByVal name As String, ByVal shellLine As String) As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), "grocery-" & name)
        Dim command As String = Path.Combine(folder, name)
        Directory.CreateDirectory(folder)
        If File.Exists(command & ".out") Then File.Delete(command & ".out")
        File.WriteAllText(command, "#!/bin/sh" & vbLf & shellLine & " > '" & command & ".out'" & vbLf)
        Process.Start("chmod", "+x " & command).WaitForExit()
        Return command
    End Function

    ''' <summary>
    ''' What the recording command wrote, once it has run (waiting up to five seconds).
    ''' </summary>
    Public Function WaitForRecord(ByVal command As String) As String
        For i As Integer = 1 To 50
            If File.Exists(command & ".out") AndAlso New FileInfo(command & ".out").Length > 0 Then Exit For
            Thread.Sleep(100)
        Next
        Return File.ReadAllText(command & ".out").Trim()
    End Function

    ''' <summary>
    ''' Runs the action with this thread's culture set to the named one, a decimal-comma culture
    ''' such as de-DE, and sets the old culture back after.
    ''' </summary>
    Public Sub InCulture(ByVal name As String, ByVal action As Action)
        Dim previous As Globalization.CultureInfo = Thread.CurrentThread.CurrentCulture
        Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(name)
        Try
            action()
        Finally
            Thread.CurrentThread.CurrentCulture = previous
        End Try
    End Sub

    Public ReadOnly Property DataDirectory As String
        Get
            Return Path.Combine(Application.StartupPath, "Data")
        End Get
    End Property

    ''' <summary>
    ''' Empties the Data folder and leaves the two item files that Open needs, as the build ships
    ''' them.
    ''' </summary>
    Public Sub ResetData()
        If Directory.Exists(DataDirectory) Then Directory.Delete(DataDirectory, True)
        Directory.CreateDirectory(DataDirectory)
        File.WriteAllText(Path.Combine(DataDirectory, "ListItems.txt"), "")
        File.WriteAllText(Path.Combine(DataDirectory, "StoreItems.txt"), "")
    End Sub

    ''' <summary>
    ''' Opens the main window as the program does, waiting out the demo splash's countdown and
    ''' then clicking Continue.
    ''' </summary>
    Public Function OpenMainWindow() As FrmGroceryList
        Dim window As FrmGroceryList = Nothing
        OnUi(Sub()
                 Dim timer As New System.Windows.Forms.Timer
                 timer.Interval = 250
                 AddHandler timer.Tick, Sub()
                                            For Each open As Form In Application.OpenForms
                                                Dim splash As FrmDemoSplash = TryCast(open, FrmDemoSplash)
                                                If splash IsNot Nothing AndAlso splash.btnContinue.Enabled Then
                                                    timer.Stop()
                                                    splash.btnContinue.PerformClick()
                                                    Exit For
                                                End If
                                            Next
                                        End Sub
                 timer.Start()
                 window = New FrmGroceryList
             End Sub)
        Return window
    End Function

End Module

''' <summary>
''' Base of tests on the program's classes: a fresh Data folder, and the two item files opened as
''' FrmGroceryList opens them.
''' </summary>
Public MustInherit Class DataTest
    Implements IDisposable

    Protected ReadOnly objFileListItems As New CFileListItems2
    Protected ReadOnly objFileStoreItems As New CFileStoreItems2

    Protected Sub New()
        ResetData()
        g_blnIsDemo = True
        objFileListItems.Open()
        objFileStoreItems.Open()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        objFileListItems.Close()
        objFileStoreItems.Close()
    End Sub

    ''' <summary>
    ''' A saved store with one department, made as CreateNewStore makes it.
    ''' </summary>
    Protected Function NewStore(ByVal strName As String, ByRef lngDeptID As Long) As CStore
        Dim objStore As New CStore(objFileStoreItems)
        objStore.lngCreateNew()
        objStore.strName = strName
        objStore.Save()
        lngDeptID = objStore.AddDepartment("Dairy", 0)
        Return objStore
    End Function

    Protected Function NewList(ByVal objStore As CStore, ByVal strName As String, ByVal datDate As Date, ByVal dblTaxRate As Double) As CList
        Dim objList As New CList(objFileListItems, objFileStoreItems)
        objList.lngCreateNew(objStore.lngID)
        objList.strName = strName
        objList.datDate = datDate
        objList.dblTaxRate = dblTaxRate
        objList.Save()
        Return objList
    End Function

End Class
