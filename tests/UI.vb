Imports System.Reflection
Imports System.Threading

''' <summary>
''' Runs the product's forms on one UI thread, whose message loop is AutoBackup's own: the thread
''' starts the program through its Sub main, on the settings that AutoBackupStart writes first. Every message box that an action opens is answered with its first button
''' (OK), and its text is kept for the test to read.
''' </summary>
Public Module UI
    Private uiThread As Control
    Private ReadOnly answered As New HashSet(Of Form)

    Private Sub Start()
        If uiThread IsNot Nothing Then Return
        AutoBackupStart.WriteSettings()
        Dim ready As New ManualResetEvent(False)
        Dim loopThread As New Thread(Sub()
                                         Dim anchor As New Control()
                                         anchor.CreateControl()
                                         uiThread = anchor
                                         ready.Set()
                                         AutoExtract._static.main()
                                     End Sub)
        loopThread.SetApartmentState(ApartmentState.STA)
        loopThread.IsBackground = True
        loopThread.Start()
        ready.WaitOne()
    End Sub

    ''' <summary>Runs action on the UI thread and returns the texts of the message boxes it showed.</summary>
    Public Function Run(ByVal action As Action, Optional ByVal seconds As Integer = 60) As List(Of String)
        Start()
        Dim boxes As New List(Of String)
        Dim failure As Exception = Nothing
        Dim done As New ManualResetEvent(False)
        uiThread.BeginInvoke(Sub()
                                 Try
                                     action()
                                 Catch ex As Exception
                                     failure = ex
                                 End Try
                                 done.Set()
                             End Sub)
        Dim deadline = Now.AddSeconds(seconds)
        Do Until done.WaitOne(100)
            If Now > deadline Then Throw New TimeoutException("the UI action did not finish")
            uiThread.BeginInvoke(Sub() AnswerBoxes(boxes))
        Loop
        If failure IsNot Nothing Then Throw New Exception("UI action failed", failure)
        Return boxes
    End Function

    ''' <summary>Waits, with the UI thread's loop running, until condition holds on that thread.</summary>
    Public Function WaitFor(ByVal condition As Func(Of Boolean), Optional ByVal seconds As Integer = 10) As Boolean
        Dim deadline = Now.AddSeconds(seconds)
        Do
            Dim holds As Boolean
            Run(Sub() holds = condition())
            If holds Then Return True
            Thread.Sleep(100)
        Loop Until Now > deadline
        Return False
    End Function

    Private Sub AnswerBoxes(ByVal boxes As List(Of String))
        For Each box As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If box.GetType().Name = "MessageBoxForm" AndAlso answered.Add(box) Then
                Dim flags = BindingFlags.NonPublic Or BindingFlags.Instance
                boxes.Add(CStr(box.GetType().GetField("msgbox_text", flags).GetValue(box)))
                CType(box.GetType().GetField("buttons", flags).GetValue(box), Button())(0).PerformClick()
            End If
        Next
    End Sub
End Module
