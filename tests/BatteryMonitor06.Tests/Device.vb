' Test helpers: the device stand-in of stubs/ on a socat pair with registers the tests know, one
' UI thread on which the program's default instance lives, and closing the program's message boxes.
Imports System.Collections.Generic
Imports System.IO
Imports System.Threading
Imports Program = BatteryMonitor06.My.MyProject

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

<CollectionDefinition("Device")>
Public Class DeviceCollection
    Implements ICollectionFixture(Of Device)
End Class

Public Class Device
    Implements IDisposable

    Public Shared ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "bmstest" & Process.GetCurrentProcess().Id)
    Public Shared ReadOnly Port As String = Path.Combine(Folder, "ttyBMS")
    ' One unit at address 1: 14 cells in 2 modules, cell k at 3000 + 50 k mV.
    Public Const Cells As Integer = 14, Modules As Integer = 2
    Public Shared ReadOnly Registers As New Dictionary(Of Integer, Integer) From {
        {&H12, 1}, {&H13, Cells}, {&H29, 524}, {&H2D, 3}, {&H2E, 7}, {&H3C, 1}, {&H3E, 3000}, {&H3F, 4350},
        {&H40, 3675}, {&H44, 6}, {&H47, 17}, {&H49, Modules}, {&H50, 1}, {&H51, 2}, {&H52, 0}, {&H53, 777}}
    Private Shared Marshaller As Control
    Private ReadOnly Started As New List(Of Process)
    ' The user's own start settings, given back when the tests end.
    Private ReadOnly UserSettings(,) As String = GetAllSettings("BatteryMonitor", "Startup")

    Public Shared Function CellMillivolts(ByVal k As Integer) As Integer
        Return 3000 + 50 * k
    End Function

    Public Sub New()
        Directory.CreateDirectory(Folder)
        Dim Lines As New List(Of String)
        For r As Integer = 0 To 31
            If Not Registers.ContainsKey(r) Then Lines.Add(Hex(r) & " " & (10 * r + 1))
        Next
        For k As Integer = 0 To Cells * Modules - 1
            Lines.Add(Hex(&H65 + k) & " " & CellMillivolts(k))
        Next
        For Each Entry In Registers
            Lines.Add(Hex(Entry.Key) & " " & Entry.Value)
        Next
        File.WriteAllLines(Path.Combine(Folder, "registers.txt"), Lines)
        StartUnits(Port, "1")
        SaveSetting("BatteryMonitor", "Startup", "Portname", Port)

        Dim Ready As New ManualResetEvent(False)
        Dim UiThread As New Thread(Sub()
                                       Marshaller = New Control()
                                       Marshaller.CreateControl()
                                       Ready.Set()
                                       Application.Run()
                                   End Sub)
        UiThread.SetApartmentState(ApartmentState.STA)
        UiThread.IsBackground = True
        UiThread.Start()
        Ready.WaitOne()
    End Sub

    ' The device stand-in answering Addresses on the other end of a pair whose end EndA the program opens.
    Public Sub StartUnits(ByVal EndA As String, ByVal Addresses As String)
        StartPair(EndA, EndA & "DEV")
        Started.Add(Process.Start("mono", "BmsDevice.exe " & EndA & "DEV " & Path.Combine(Folder, "registers.txt") & " " & Addresses))
        Thread.Sleep(1500)
    End Sub

    ' A socat pseudo-terminal pair whose two ends appear under the given paths.
    Public Sub StartPair(ByVal EndA As String, ByVal EndB As String)
        Started.Add(Process.Start("socat", "pty,raw,echo=0,link=" & EndA & " pty,raw,echo=0,link=" & EndB))
        Do Until File.Exists(EndA) AndAlso File.Exists(EndB)
            Thread.Sleep(50)
        Loop
    End Sub

    Public Shared Sub CloseForm()
        Run(Sub() If Program.Forms.frmStart.Visible Then Program.Forms.frmStart.Close())
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        CloseForm()
        For Each Started_ As Process In Started
            Started_.Kill()
        Next
        Directory.Delete(Folder, True)
        DeleteSetting("BatteryMonitor", "Startup")
        For Row As Integer = 0 To If(UserSettings Is Nothing, -1, UserSettings.GetUpperBound(0))
            SaveSetting("BatteryMonitor", "Startup", UserSettings(Row, 0), UserSettings(Row, 1))
        Next
    End Sub

    ' Runs on the UI thread; the program's default instance frmStart belongs to that thread.
    Public Shared Sub Run(ByVal Action As Action)
        Marshaller.Invoke(Action)
    End Sub

    Public Shared Function Form() As frmStart
        Dim Result As frmStart = Nothing
        Run(Sub()
                Result = Program.Forms.frmStart
                If Not Result.Visible Then Result.Show()
            End Sub)
        Return Result
    End Function

    ' A newly loaded main window, as at program start.
    Public Shared Function NewForm() As frmStart
        CloseForm()
        SaveSetting("BatteryMonitor", "Startup", "Portname", Port)
        Return Form()
    End Function

    ' Runs Action on the UI thread, answers the message boxes it shows with Answer and returns their texts.
    Public Shared Function Messages(ByVal Action As Action, Optional ByVal Answer As DialogResult = DialogResult.OK) As String
        Dim Texts As String = ""
        Dim Closer As Windows.Forms.Timer = Nothing
        Run(Sub()
                Closer = New Windows.Forms.Timer With {.Interval = 100}
                AddHandler Closer.Tick, Sub()
                                            For Each Open As Windows.Forms.Form In Application.OpenForms
                                                If Open.GetType().Name = "MessageBoxForm" Then
                                                    Texts &= CStr(Open.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Open)) & vbLf
                                                    Open.DialogResult = Answer
                                                    Exit For
                                                End If
                                            Next
                                        End Sub
                Closer.Start()
            End Sub)
        Try
            Run(Action)
        Finally
            Run(Sub() Closer.Dispose())
        End Try
        Return Texts
    End Function
End Class
