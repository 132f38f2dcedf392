Imports System.Reflection

''' <summary>What the tests share: answering the message boxes that a handler opens.</summary>
Module TestHelpers
    ''' <summary>
    ''' Runs action and answers each message box that it opens with the next of answers (OK once
    ''' they run out); returns the texts the boxes showed.
    ''' </summary>
    Function Answering(ByVal action As Action, ByVal ParamArray answers() As DialogResult) As List(Of String)
        Dim texts As New List(Of String)
        Dim ticker As New Timer With {.Interval = 50}
        AddHandler ticker.Tick, Sub()
                                    For Each box As Form In Application.OpenForms.Cast(Of Form).ToList()
                                        If box.GetType().Name = "MessageBoxForm" AndAlso box.Visible Then
                                            texts.Add(CStr(box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box)))
                                            box.DialogResult = If(texts.Count <= answers.Length, answers(texts.Count - 1), DialogResult.OK)
                                        End If
                                    Next
                                End Sub
        ticker.Start()
        Try
            action()
        Finally
            ticker.Stop()
        End Try
        Return texts
    End Function
End Module

''' <summary>A test with a new temporary folder of its own.</summary>
Public MustInherit Class FolderTest
    Protected folder As String

    <SetUp> Public Sub MakeFolder()
        folder = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(folder)
    End Sub

    <TearDown> Public Sub DropFolder()
        Directory.Delete(folder, True)
    End Sub
End Class
