<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Opens a program's form and drives it as a user does: typing, clicking, double-clicking,
''' dropping files and pressing keys. It answers the message boxes the form shows (Yes or OK, or
''' No when Answer says so) and keeps their texts in Messages.
''' </summary>
Public Class FormDriver
    Implements IDisposable

    Public ReadOnly Form As Form
    Public ReadOnly Messages As New List(Of String)
    Public Answer As DialogResult = DialogResult.Yes
    Private ReadOnly mTimer As New Timer() With {.Interval = 50}
    Private ReadOnly mAnswered As New HashSet(Of Form)

    Public Sub New(ByVal frm As Form)
        Form = frm
        AddHandler mTimer.Tick, AddressOf AnswerBoxes
        mTimer.Start()
        frm.Show()
        Application.DoEvents()
        Application.DoEvents()
    End Sub

    Private Sub AnswerBoxes(sender As Object, e As EventArgs)
        For Each box As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If box.GetType().Name <> "MessageBoxForm" OrElse mAnswered.Contains(box) Then Continue For
            mAnswered.Add(box)
            Messages.Add(CStr(Field(box, "msgbox_text")))
            If CType(Field(box, "msgbox_buttons"), MessageBoxButtons) = MessageBoxButtons.YesNo Then
                box.DialogResult = Answer
            Else
                box.DialogResult = DialogResult.OK
            End If
        Next
    End Sub

    Private Shared Function Field(ByVal obj As Object, ByVal strName As String) As Object
        Return obj.GetType().GetField(strName, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(obj)
    End Function

    Public Function Ctl(Of T As Control)(ByVal strName As String) As T
        Return CType(Form.Controls.Find(strName, True)(0), T)
    End Function

    Public Function Text(ByVal strName As String) As String
        Return Ctl(Of Control)(strName).Text
    End Function

    Public Sub Type(ByVal strName As String, ByVal strText As String)
        Ctl(Of Control)(strName).Text = strText
    End Sub

    ''' <summary>
    ''' Types each value into the field of the same place in strNames.
    ''' </summary>
    Public Sub Fill(ByVal strNames() As String, ParamArray strValues() As String)
        For i As Integer = 0 To strNames.Length - 1
            Type(strNames(i), strValues(i))
        Next
    End Sub

    Public Sub Click(ByVal strName As String)
        CObj(Ctl(Of Control)(strName)).PerformClick()
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Names the catalog in the MDB fields and presses the system-list button.
    ''' </summary>
    Public Sub OpenCatalog(ByVal strMdb As String)
        Type("txtMDBFile", IO.Path.GetFileName(strMdb))
        Type("txtMDBFull", strMdb)
        Click("cmdGetMDBSystemList")
    End Sub

    Public Function Items(ByVal strName As String) As List(Of String)
        Return Ctl(Of ListBox)(strName).Items.Cast(Of Object)().Select(Function(o) o.ToString()).ToList()
    End Function

    ''' <summary>
    ''' Selects the entry of a list that contains strPart and double-clicks it.
    ''' </summary>
    Public Sub DoubleClickItem(ByVal strName As String, ByVal strPart As String)
        Dim lst As ListBox = Ctl(Of ListBox)(strName)
        lst.SelectedIndex = Items(strName).FindIndex(Function(s) s.Contains(strPart))
        Raise(lst, "OnDoubleClick", EventArgs.Empty)
    End Sub

    Public Sub DropFiles(ByVal strName As String, ParamArray strFiles() As String)
        Dim data As New DataObject(DataFormats.FileDrop, strFiles)
        Raise(Ctl(Of Control)(strName), "OnDragDrop", New DragEventArgs(data, 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy))
    End Sub

    ''' <summary>
    ''' A key pressed in the focused control, as the form sees it first (KeyPreview).
    ''' </summary>
    Public Sub PressKey(ByVal keyData As Keys)
        Raise(Form, "OnKeyDown", New KeyEventArgs(keyData))
    End Sub

    Private Shared Sub Raise(ByVal ctl As Control, ByVal strMethod As String, ByVal e As EventArgs)
        ctl.GetType().GetMethod(strMethod, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(ctl, {e})
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' What the program's last step left in its library's pRetVal: "ok" or "failed".
    ''' </summary>
    Public Function ReturnCode() As String
        Return Form.GetType().Assembly.GetType("aldafenLib.basComm").GetField("pRetVal").GetValue(Nothing).ToString()
    End Function

    Public Function LogHas(ByVal strPart As String) As Boolean
        Return Items("lstLog").Any(Function(s) s.Contains(strPart))
    End Function

    ''' <summary>
    ''' Closes the form as the user does, so it saves its settings.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        If Not Form.IsDisposed Then Form.Close()
        Application.DoEvents()
        mTimer.Stop()
        mTimer.Dispose()
    End Sub
End Class
