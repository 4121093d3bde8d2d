Imports System.Reflection

''' <summary>
''' The radio stand-in from stubs/ on its own pseudo-terminal, seeded with the given state lines.
''' </summary>
Public Class Radio
    Implements IDisposable

    Public ReadOnly StatePath As String = IO.Path.GetTempFileName()
    Public ReadOnly Port As String
    Private ReadOnly process As Process

    Public Sub New(ParamArray lines As String())
        IO.File.WriteAllLines(StatePath, lines)
        Dim exe = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../../stubs/RadioStandIn/bin/Debug/net48/RadioStandIn.exe")
        process = Process.Start(New ProcessStartInfo("mono", """" & exe & """ """ & StatePath & """") With {
            .UseShellExecute = False, .RedirectStandardOutput = True})
        Port = process.StandardOutput.ReadLine()
    End Sub

    ''' <summary>The value of a key in the stand-in's state file ("" when it has none).</summary>
    Public Function State(key As String) As String
        For Each line In IO.File.ReadAllLines(StatePath)
            If line.StartsWith(key & ":") Then Return line.Substring(key.Length + 1)
        Next
        Return ""
    End Function

    ''' <summary>Bytes of the stand-in's data memory as hex.</summary>
    Public Function Mem(address As Integer, count As Integer) As String
        Return State("MEM").Substring(address * 2, count * 2)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        process.Kill()
        process.WaitForExit()
        IO.File.Delete(Port)
    End Sub
End Class

''' <summary>
''' Answers the modal dialogs that open while it lives, as a person would, from a timer on the UI
''' thread: a message box is read into Texts and closed with Answer; a file dialog gets FileName
''' typed and its accept button pressed; any other dialog goes to OnOther. Message boxes take the
''' queued answers in turn, then OK.
''' </summary>
Public Class Dialogs
    Implements IDisposable

    Public ReadOnly Texts As New List(Of String)
    Public ReadOnly Answers As New Queue(Of DialogResult)
    Public FileName As String
    Public OnOther As Action(Of Form)
    Private WithEvents timer As New Timer With {.Interval = 50}

    Public Sub New()
        timer.Start()
    End Sub

    Private Sub Tick(sender As Object, e As EventArgs) Handles timer.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If Not f.Modal OrElse Not f.Visible Then Continue For
            Dim text = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
            If text IsNot Nothing Then
                Texts.Add(text.GetValue(f))
                f.DialogResult = If(Answers.Count > 0, Answers.Dequeue(), DialogResult.OK)
            ElseIf FileName IsNot Nothing AndAlso f.AcceptButton IsNot Nothing Then
                Controls(f).OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = FileName
                CType(f.AcceptButton, Button).PerformClick()
            ElseIf OnOther IsNot Nothing Then
                OnOther(f)
            End If
        Next
    End Sub

    Private Shared Function Controls(parent As Control) As IEnumerable(Of Control)
        Return parent.Controls.Cast(Of Control).SelectMany(Function(c) {c}.Concat(Controls(c)))
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        timer.Dispose()
    End Sub
End Class

Module Harness

    ''' <summary>Form1 made and shown as the program does, in the given edition.</summary>
    Public Function OpenForm(Optional distributor As String = "") As Form1
        Dim form As New Form1
        form.txtDistributor.Text = distributor
        form.Show()
        Application.DoEvents()
        Return form
    End Function

    ''' <summary>A MEM line for the stand-in: 8 KB of FF with hex patches (address, hex, ...).</summary>
    Public Function Memory(ParamArray patches As Object()) As String
        Dim m As New Text.StringBuilder(New String("F"c, 16384))
        For i = 0 To patches.Length - 1 Step 2
            m.Remove(patches(i) * 2, Len(patches(i + 1))).Insert(patches(i) * 2, patches(i + 1))
        Next
        Return "MEM:" & m.ToString()
    End Function

    ''' <summary>A private field of Form1.</summary>
    Public Function Field(form As Form1, name As String) As Object
        Return GetType(Form1).GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(form)
    End Function

    ''' <summary>The settings combo of an item_name.</summary>
    Public Function Setting(form As Form1, item As Integer) As ComboBox
        Return Field(form, "cmbSettings")(form.GetOrder(item))
    End Function

    Public Function Check(form As Form1, item As Integer) As CheckBox
        Return Field(form, "chkSettings")(form.GetOrder(item))
    End Function

End Module
