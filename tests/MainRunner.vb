' The tests share the registry, the named mutex and Application.OpenForms.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs clsMain.Main as the program does, on an STA thread of its own. A timer started on that
''' thread ticks inside Main's message loops: it records each form as it opens and hands it to the
''' test, which closes it or acts on it.
''' </summary>
Friend Module MainRunner

    ''' <summary>
    ''' Clears Software\Miradex and lets the collector close what an earlier run of Main left
    ''' open, its mutex among them, as the end of the program's process would.
    ''' </summary>
    Public Sub Reset()
        GC.Collect()
        GC.WaitForPendingFinalizers()
        Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree("Software\Miradex", False)
    End Sub

    ''' <summary>A message box by its text, which Mono's message box keeps in msgbox_text; any other form by its name.</summary>
    Public Function Describe(ByVal f As Form) As String
        Dim text As Reflection.FieldInfo = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        If text Is Nothing Then Return f.Name
        Return "MessageBox: " & CStr(text.GetValue(f))
    End Function

    Public Function RunMain(ByVal onForm As Action(Of Form)) As List(Of String)
        Dim seen As New List(Of String)
        Dim handled As New List(Of Form)
        Dim failure As Exception = Nothing
        Dim sta As New Thread(
            Sub()
                Try
                    Using timer As New System.Windows.Forms.Timer With {.Interval = 50}
                        AddHandler timer.Tick,
                            Sub()
                                For Each f As Form In Application.OpenForms.Cast(Of Form)().ToArray()
                                    If f.Visible AndAlso Not handled.Contains(f) Then
                                        handled.Add(f)
                                        seen.Add(Describe(f))
                                        f.BeginInvoke(Sub() onForm(f))
                                    End If
                                Next
                            End Sub
                        timer.Start()
                        clsMain.Main()
                    End Using
                Catch ex As Exception
                    failure = ex
                End Try
            End Sub)
        sta.SetApartmentState(ApartmentState.STA)
        sta.Start()
        Assert.True(sta.Join(TimeSpan.FromSeconds(60)), "clsMain.Main did not end: " & String.Join(", ", seen))
        If failure IsNot Nothing Then Throw New Exception("clsMain.Main failed", failure)
        Return seen
    End Function

    Public Sub CloseForm(ByVal f As Form)
        f.Close()
    End Sub

End Module
