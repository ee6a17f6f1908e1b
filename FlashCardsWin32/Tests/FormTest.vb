Imports System.Reflection
Imports Microsoft.Win32

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Starts MainForm as the program does, with the Documents folder (the Shell Folders value
''' "Personal") pointed at a folder of the test's own, and puts the value back afterwards.
''' </summary>
Public MustInherit Class FormTest
    Implements IDisposable

    ' Opened under the very name MainForm uses, so that Mono's registry serves both from one cache.
    ReadOnly ShellFolders As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\Microsoft\Windows\CurrentVersion\Explorer\Shell Folders\")
    ReadOnly SavedPersonal As Object = ShellFolders.GetValue("Personal")
    Protected ReadOnly Folder As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
    Protected Form As MainForm
    Protected Const NonPublic As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic

    Protected Sub StartMainForm(Optional ByVal Documents As String = Nothing)
        SetPersonal(If(Documents, Folder))
        Form = New MainForm
        Form.Show()
    End Sub

    Private Sub SetPersonal(ByVal Value As Object)
        If Value Is Nothing Then
            ShellFolders.DeleteValue("Personal", False)
        Else
            ShellFolders.SetValue("Personal", Value)
        End If
        ShellFolders.Flush()
    End Sub

    Protected Function CallPrivate(ByVal Name As String, ParamArray Args() As Object) As Object
        Return GetType(MainForm).GetMethod(Name, NonPublic).Invoke(Form, Args)
    End Function

    Protected Function PrivateField(ByVal Name As String) As Object
        Return GetType(MainForm).GetField(Name, NonPublic).GetValue(Form)
    End Function

    ''' <summary>
    ''' Writes a deck file of the given question and answer pairs into the test's folder.
    ''' </summary>
    Protected Function WriteDeck(ByVal Name As String, ParamArray QuestionsAndAnswers() As String) As String
        Dim Xml As String = "<?xml version=""1.0""?><FlashCards Version=""2.0.0.0 Beta 2""><CardDeck>"
        For i As Integer = 0 To QuestionsAndAnswers.Length - 1 Step 2
            Xml &= "<Card><Question Text=""" & QuestionsAndAnswers(i) & """ /><Answer Text=""" & QuestionsAndAnswers(i + 1) & """ /></Card>"
        Next
        Dim FileName As String = Path.Combine(Folder, Name)
        File.WriteAllText(FileName, Xml & "</CardDeck></FlashCards>")
        Return FileName
    End Function

    Protected Function Questions() As List(Of String)
        Dim List As New List(Of String)
        For i As Integer = 0 To Form.Deck.Count - 1
            List.Add(CStr(Form.Deck.GetQuestion(i)))
        Next
        Return List
    End Function

    ''' <summary>
    ''' Answers the next dialog of type T that opens.
    ''' </summary>
    Protected Function Answer(Of T As Form)(ByVal Act As Action(Of T)) As DialogAnswer
        Return New DialogAnswer(Function(Open) TypeOf Open Is T, Sub(Open) Act(CType(Open, T)))
    End Function

    ''' <summary>
    ''' Answers the next message box with Result; Message then holds its text.
    ''' </summary>
    Protected Function AnswerMessageBox(ByVal Result As DialogResult) As DialogAnswer
        Dim Box As DialogAnswer = Nothing
        Box = New DialogAnswer(Function(Open) Open.GetType().Name = "MessageBoxForm",
                               Sub(Open)
                                   Box.Message = CStr(Open.GetType().GetField("msgbox_text", NonPublic).GetValue(Open))
                                   Open.DialogResult = Result
                               End Sub)
        Return Box
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If Form IsNot Nothing Then
            GetType(MainForm).GetField("IsDirty", NonPublic).SetValue(Form, False)
            Form.Close()
            Form.Dispose()
        End If
        SetPersonal(SavedPersonal)
        Directory.Delete(Folder, True)
    End Sub
End Class

''' <summary>
''' Acts on the next open form that Matches, from a timer that keeps ticking inside the form's modal
''' loop. An exception in Act closes that form and is thrown again by Check.
''' </summary>
Public Class DialogAnswer
    ReadOnly Tick As New Timer With {.Interval = 20}
    Dim Ran As Boolean
    Dim Failure As Exception
    Public Message As String

    Sub New(ByVal Matches As Func(Of Form, Boolean), ByVal Act As Action(Of Form))
        AddHandler Tick.Tick,
            Sub()
                For Each Open As Form In Application.OpenForms
                    If Open.Visible AndAlso Matches(Open) Then
                        Tick.Stop()
                        Ran = True
                        Try
                            Act(Open)
                        Catch ex As Exception
                            Failure = ex
                            Open.Close()
                        End Try
                        Return
                    End If
                Next
            End Sub
        Tick.Start()
    End Sub

    Sub Check()
        Tick.Stop()
        If Failure IsNot Nothing Then Throw New Exception("Failed in the dialog: " & Failure.Message, Failure)
        Assert.True(Ran, "The dialog did not open.")
    End Sub
End Class
