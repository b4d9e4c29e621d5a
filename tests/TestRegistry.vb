<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

'tests.runsettings puts HKCU and HKLM in a temporary folder; each test starts with none of the program's values there.
Friend Module TestRegistry
    Sub Fresh()
        Registry.LocalMachine.CreateSubKey("SOFTWARE\Microsoft\Internet Explorer\Main").DeleteValue("WMPWD", False)
        Registry.CurrentUser.CreateSubKey("Software\Microsoft\Windows NT\CurrentVersion\Windows").DeleteValue("ThreadingNum", False)
        Registry.CurrentUser.CreateSubKey("Software\Microsoft\Windows\CurrentVersion\Internet Settings").DeleteValue("WMExpired", False)
        Registry.CurrentUser.DeleteSubKeyTree("Software\LORVARA", False)
    End Sub

    'Answers the windows that run shows: each tick of a forms timer hands the newest open window to the next step, run from that window's queue, or closes it once the steps are done; a tick while no window is open does nothing.
    Function Answering(Of T)(ByVal run As Func(Of T), ByVal ParamArray steps() As Action(Of Form)) As T
        Dim done As Integer = 0
        Using tick As New Timer With {.Interval = 100}
            AddHandler tick.Tick, Sub()
                                      If Application.OpenForms.Count = 0 Then Return
                                      Dim newest As Form = Application.OpenForms(Application.OpenForms.Count - 1)
                                      done += 1
                                      newest.BeginInvoke(If(done <= steps.Length, steps(done - 1), Sub(f As Form) f.Close()), newest)
                                  End Sub
            tick.Start()
            Return run()
        End Using
    End Function
End Module
