Imports System.Threading

''' <summary>
''' The child process of StartTests.ASecondStartWhileOneRuns_IsRefusedAndEnds (argument: an ini path).
''' Under Mono a named mutex is seen only inside one process, so both starts run here: the first one
''' stays at the licence dialog, the second finds the mutex taken and shows its message, which is
''' answered with OK; the program then ends the process itself (End). Exit code 1: no such message.
''' </summary>
Friend Module SecondStart
    Sub Main(args() As String)
        Dim ini = args(0).Replace("/TorviLin_ini.xml", "\TorviLin_ini.xml")
        Dim atDialog As New ManualResetEventSlim
        Dim first As New Thread(Sub() Run(Sub() StartMain(ini), Answer("ucMssgBox", AddressOf Ok), Answer("F_Lizenz", Sub(f) atDialog.Set()))) With {.IsBackground = True}
        first.Start()
        If Not atDialog.Wait(60000) Then Environment.Exit(1)
        Dim second As New Thread(Sub() StartMain(ini)) With {.IsBackground = True}
        second.SetApartmentState(ApartmentState.STA)
        second.Start()
        For i = 1 To 300
            Thread.Sleep(100)
            Dim box = Application.OpenForms.Cast(Of Form).ToList.FirstOrDefault(Function(f) f.GetType.Name = "ucMssgBox" AndAlso f.Visible AndAlso Describe(f).Contains("bereits"))
            If box IsNot Nothing Then
                Console.WriteLine(Describe(box))
                Console.Out.Flush()
                box.BeginInvoke(Sub() Ok(box))
                Thread.Sleep(10000)
                Exit For
            End If
        Next
        Environment.Exit(1)
    End Sub
End Module
