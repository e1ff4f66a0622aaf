Imports System.Collections.Concurrent
Imports System.Collections.ObjectModel
Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Plays the user: runs the program's code on one long-lived STA thread (so the single-instance mutex
''' AppMgr takes stays with that thread) and answers each window that comes to the top with the next
''' scripted step, as a user would: typing into fields and clicking buttons. The log lists the windows
''' in the order they came: "type: caption | message".
''' </summary>
Friend Module UiUser

    Friend Class UiStep
        Public FormType As String
        Public Act As Action(Of Form)
    End Class

    Private ReadOnly UiThread As New StaThread

    ''' <summary>A long-lived STA thread that runs the work posted to it, one piece after another.</summary>
    Friend Class StaThread
        Private ReadOnly queue As New BlockingCollection(Of Action)

        Public Sub New()
            Dim t As New Thread(Sub()
                                    For Each a In queue.GetConsumingEnumerable()
                                        a()
                                    Next
                                End Sub) With {.IsBackground = True}
            t.SetApartmentState(ApartmentState.STA)
            t.Start()
        End Sub

        ''' <summary>Queues the work; Done is set when it has run, Failure is what it threw.</summary>
        Public Function Post(work As Action) As Posted
            Dim p As New Posted
            queue.Add(Sub()
                          Try
                              work()
                          Catch ex As Exception
                              p.Failure = ex
                          End Try
                          p.Done.Set()
                      End Sub)
            Return p
        End Function

        Friend Class Posted
            Public ReadOnly Done As New ManualResetEventSlim
            Public Failure As Exception
        End Class
    End Class

    Friend Function Answer(formType As String, act As Action(Of Form)) As UiStep
        Return New UiStep With {.FormType = formType, .Act = act}
    End Function

    ''' <summary>Runs the work on the UI thread and answers the windows it opens with the steps.</summary>
    Friend Function Run(work As Action, ParamArray steps() As UiStep) As List(Of String)
        Dim log As New List(Of String)
        Dim posted = UiThread.Post(work)
        Dim pending As New Queue(Of UiStep)(steps)
        Dim lastTop As Form = Nothing
        Dim until = Date.Now.AddSeconds(60)
        While Not posted.Done.Wait(100)
            If Date.Now > until Then log.Add("timeout") : Exit While
            Dim top = TopForm()
            If top Is Nothing OrElse top Is lastTop Then Continue While
            Thread.Sleep(300)
            If TopForm() IsNot top Then Continue While
            lastTop = top
            log.Add(Describe(top))
            Dim s = If(pending.Count > 0, pending.Dequeue, Nothing)
            Try
                If s Is Nothing OrElse s.FormType <> top.GetType.Name Then
                    log.Add("unexpected: answered by closing")
                    top.BeginInvoke(Sub() top.Close())
                Else
                    top.BeginInvoke(Sub() s.Act(top))
                End If
            Catch ex As InvalidOperationException
            End Try
        End While
        If posted.Failure IsNot Nothing Then log.Add("exception: " & posted.Failure.Message)
        Return log
    End Function

    ''' <summary>The last opened window that is shown (the one a modal dialog puts on top).</summary>
    Private Function TopForm() As Form
        Try
            Return Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.Visible AndAlso f.IsHandleCreated)
        Catch ex As InvalidOperationException
            Return Nothing
        End Try
    End Function

    Friend Function Describe(f As Form) As String
        ' ucMssgBox shows its text in lblText; Mono's MessageBox (MsgBox) keeps it in msgbox_text
        Dim msg = If(f.Controls.Find("lblText", True).FirstOrDefault?.Text, f.GetType.GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)?.GetValue(f))
        Return f.GetType.Name & ": " & f.Text & If(msg Is Nothing, "", " | " & msg)
    End Function

    ' ---- what the user does
    Friend Sub Click(f As Form, name As String)
        CType(f.Controls.Find(name, True)(0), Button).PerformClick()
    End Sub
    ''' <summary>Presses the message box's OK (or Ja) button.</summary>
    Friend Sub Ok(f As Form)
        Dim b = f.Controls.Find("btnOK", True).Concat(f.Controls.Find("btnYes", True)).First
        CType(b, Button).PerformClick()
    End Sub
    Friend Sub Type(f As Form, name As String, value As String)
        CallByName(f.Controls.Find(name, True)(0), "Value", CallType.Let, value)
    End Sub
    Friend Function Label(f As Form, name As String) As String
        Return f.Controls.Find(name, True)(0).Text
    End Function

    ' ---- the start
    ''' <summary>AppMgr.Main with this command line, as given to TorviLin.exe (My.Application reads it).</summary>
    Friend Sub StartMain(ParamArray args() As String)
        Dim myApp = GetType(AppMgr).Assembly.GetType("TorviLin.My.MyProject").GetProperty("Application", BindingFlags.Static Or BindingFlags.NonPublic).GetValue(Nothing)
        GetType(ApplicationServices.ConsoleApplicationBase).GetProperty("InternalCommandLine", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(myApp, New ReadOnlyCollection(Of String)(args))
        AppMgr.Main(args)
    End Sub

    ''' <summary>A new folder with an ini holding these connection strings (a SQLite stand-in database each).</summary>
    Friend Function NewIni(ParamArray connections() As String) As String
        Dim dir = Path.Combine(Path.GetTempPath(), "TorviLinTest_" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(dir)
        Dim ini = Path.Combine(dir, "TorviLin_ini.xml")
        Dim cs = String.Join("", connections.Select(Function(c) $"<add name=""ConnectionMSSQL"" providerName=""System.Data.SqlClient"" connectionString=""{c.Replace("{dir}", dir)}"" />"))
        File.WriteAllText(ini, $"<configuration><appSettings /><ribbonSettings /><connectionStrings>{cs}</connectionStrings></configuration>")
        Return ini
    End Function

    ''' <summary>The ini's value of the key in any section.</summary>
    Friend Function IniValue(ini As String, key As String) As String
        Return XDocument.Load(ini).Descendants("add").Where(Function(a) CStr(a.Attribute("key")) = key).Select(Function(a) CStr(a.Attribute("value"))).FirstOrDefault
    End Function

    Friend Const DbConn As String = "Data Source={dir};Initial Catalog=TorviLin;Integrated Security=True"
    Friend Const NotLicensed As String = "ucMssgBox: Fehler | Die aktuelle Version ist noch nicht lizenziert."
End Module
