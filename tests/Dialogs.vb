Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Answers the program's modal dialogs as a user would. A WinForms timer keeps ticking inside a
''' modal loop: it types the next queued path into a file dialog and presses Open or Save (Cancel
''' when none is left), and presses the first button of a message box, keeping its text.
''' </summary>
Friend Class Dialogs
    Implements IDisposable

    Friend ReadOnly Messages As New List(Of String)
    Private ReadOnly paths As New Queue(Of String)
    Private WithEvents timer As New Timer With {.Interval = 200}
    Private pending As Boolean

    Friend Sub New(ParamArray files() As String)
        For Each f In files
            paths.Enqueue(f)
        Next
        timer.Start()
    End Sub

    Private Sub Answer() Handles timer.Tick
        If pending Then Return
        Dim f = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(x) x.Visible)
        If f Is Nothing Then Return
        Dim buttons = f.Controls.OfType(Of Button)()
        Dim press As Button = Nothing
        If f.GetType().Name = "MessageBoxForm" Then
            Messages.Add(CStr(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)))
            press = buttons.First()
        ElseIf f.GetType().Name = "DialogForm" Then
            If paths.Count = 0 Then
                press = buttons.First(Function(b) b.Text = "Cancel")
            Else
                f.Controls.OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = paths.Dequeue()
                press = buttons.First(Function(b) b.Text = "Open" Or b.Text = "Save")
            End If
        End If
        If press Is Nothing Then Return
        ' The press is posted, so this tick returns before a dialog that the press opens runs its loop.
        pending = True
        f.BeginInvoke(New MethodInvoker(Sub()
                                            pending = False
                                            press.PerformClick()
                                        End Sub))
    End Sub

    Friend ReadOnly Property AllText As String
        Get
            Return String.Join(vbLf, Messages)
        End Get
    End Property

    Public Sub Dispose() Implements IDisposable.Dispose
        timer.Stop()
        timer.Dispose()
    End Sub
End Class

''' <summary>
''' The README example and small input files read through the program's own reader.
''' </summary>
Friend Module Data
    Friend ReadOnly Property Example As String
        Get
            Dim dir = New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
            Do Until File.Exists(Path.Combine(dir.FullName, "examples", "river.dat"))
                dir = dir.Parent
            Loop
            Return Path.Combine(dir.FullName, "examples", "river.dat")
        End Get
    End Property

    Friend Function TempFile(Optional ByVal text As String = Nothing) As String
        Dim name = Path.Combine(Path.GetTempPath(), "dalrovo-" & Guid.NewGuid().ToString("N") & ".dat")
        If text IsNot Nothing Then File.WriteAllText(name, text)
        Return name
    End Function

    Friend Sub Load(ByVal fileName As String, ByRef ModelParameter As cs1ModelParameter, ByRef Sediment As cs2Sediment, _
                    ByRef Flow As cs3Flow, ByRef Hydrology As cs4Hydrology)
        ModelParameter = New cs1ModelParameter : Sediment = New cs2Sediment
        Flow = New cs3Flow : Hydrology = New cs4Hydrology
        ReadInputFile(fileName, ModelParameter, Sediment, Flow, Hydrology, 0)
    End Sub

    ''' <summary>
    ''' Types a value into a grid cell as a user does, ending with the grid's CellEndEdit.
    ''' </summary>
    Friend Sub EditCell(ByVal grid As DataGridView, ByVal row As Integer, ByVal column As Integer, ByVal value As String)
        grid.CurrentCell = grid.Rows(row).Cells(column)
        grid.BeginEdit(True)
        grid.EditingControl.Text = value
        grid.EndEdit()
    End Sub
End Module
