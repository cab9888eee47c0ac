' Stand-in for Microsoft.VisualBasic.Compatibility.VB6 (the VB6 compatibility library, which
' can't be had here): only the controls and functions COBplusEDIT calls, working on this
' machine's one file system; and for VB6's own DataObject, the data an OLE drop hands on.
Imports System.ComponentModel
Imports System.IO
Imports System.Text.RegularExpressions

Namespace Microsoft.VisualBasic.Compatibility.VB6

    ''' <summary>The drive list: Linux has one root, which is the only entry.</summary>
    Public Class DriveListBox
        Inherits ComboBox

        Public Const Root As String = "/"
        Private _drive As String = Root

        Public Sub New()
            DropDownStyle = ComboBoxStyle.DropDownList
            Items.Add(Root)
            SelectedIndex = 0
        End Sub

        ''' <summary>The chosen drive. A whole path may be set, as on Windows.</summary>
        Public Property Drive As String
            Get
                Return _drive
            End Get
            Set(value As String)
                _drive = value
            End Set
        End Property

        Protected Overrides Sub OnSelectedIndexChanged(e As EventArgs)
            If SelectedIndex >= 0 Then _drive = CStr(Items(SelectedIndex))
            MyBase.OnSelectedIndexChanged(e)
        End Sub
    End Class

    ''' <summary>The folder list: the parent (..) and the subfolders of Path; a double-click opens one.</summary>
    Public Class DirListBox
        Inherits ListBox

        Private _path As String = ""
        Public Event Change As EventHandler

        ''' <summary>As in VB6, a bare drive (the DriveListBox's Drive) opens that drive's current folder.</summary>
        Public Property Path As String
            Get
                Return _path
            End Get
            Set(value As String)
                If value = DriveListBox.Root Then value = CurDir()
                value = IO.Path.GetFullPath(value)
                If Not Directory.Exists(value) Then Throw New DirectoryNotFoundException(value)
                Dim changed As Boolean = (value <> _path)
                _path = value
                Items.Clear()
                If IO.Path.GetDirectoryName(value) IsNot Nothing Then Items.Add("..")
                Dim names As New List(Of String)
                For Each d As String In Directory.GetDirectories(value)
                    names.Add(IO.Path.GetFileName(d))
                Next
                names.Sort(StringComparer.OrdinalIgnoreCase)
                For Each n As String In names
                    Items.Add(n)
                Next
                If changed Then RaiseEvent Change(Me, EventArgs.Empty)
            End Set
        End Property

        Protected Overrides Sub OnDoubleClick(e As EventArgs)
            MyBase.OnDoubleClick(e)
            If SelectedIndex < 0 Then Return
            Dim item As String = CStr(Items(SelectedIndex))
            If item = ".." Then
                Path = IO.Path.GetDirectoryName(_path)
            Else
                Path = IO.Path.Combine(_path, item)
            End If
        End Sub
    End Class

    ''' <summary>The file list: the bare names of Path's files that match Pattern, sorted.</summary>
    Public Class FileListBox
        Inherits ListBox

        Private _path As String = ""
        Private _pattern As String = "*.*"
        Private refilling As Boolean
        Public Property Archive As Boolean = True
        Public Property Hidden As Boolean
        Public Property Normal As Boolean = True
        Public Property [ReadOnly] As Boolean = True
        Public Property System As Boolean

        Public Property Pattern As String
            Get
                Return _pattern
            End Get
            Set(value As String)
                _pattern = value
                If _path <> "" Then Refill()
            End Set
        End Property

        Public Property Path As String
            Get
                Return _path
            End Get
            Set(value As String)
                _path = IO.Path.GetFullPath(value)
                Refill()
            End Set
        End Property

        ''' <summary>Windows wildcards, ";" between several; "*.*" takes names without a dot too.</summary>
        Private Function Matches(name As String) As Boolean
            For Each part As String In _pattern.Split(";"c)
                part = part.Trim()
                If part = "*.*" OrElse part = "*" Then Return True
                Dim rx As String = "^" & Regex.Escape(part).Replace("\*", ".*").Replace("\?", ".") & "$"
                If Regex.IsMatch(name, rx, RegexOptions.IgnoreCase) Then Return True
            Next
            Return False
        End Function

        Private Sub Refill()
            refilling = True
            Try
                Items.Clear()
                Dim names As New List(Of String)
                For Each f As String In Directory.GetFiles(_path)
                    Dim n As String = IO.Path.GetFileName(f)
                    If Not Hidden AndAlso n.StartsWith(".") Then Continue For
                    If Matches(n) Then names.Add(n)
                Next
                names.Sort(StringComparer.OrdinalIgnoreCase)
                For Each n As String In names
                    Items.Add(n)
                Next
            Finally
                refilling = False
            End Try
        End Sub

        Protected Overrides Sub OnSelectedIndexChanged(e As EventArgs)
            If refilling OrElse SelectedIndex < 0 Then Return
            MyBase.OnSelectedIndexChanged(e)
        End Sub
    End Class

    ''' <summary>A control array of buttons: one Click event for all, the button as sender.</summary>
    Public Class ButtonArray
        Inherits Component
        Implements ISupportInitialize

        Private ReadOnly indexes As New Dictionary(Of Button, Short)
        Public Event Click As EventHandler

        Public Sub New(container As IContainer)
            container.Add(Me)
        End Sub

        Public Sub SetIndex(button As Button, index As Short)
            indexes(button) = index
            AddHandler button.Click, AddressOf OnButtonClick
        End Sub

        Public Function GetIndex(button As Object) As Short
            Return indexes(CType(button, Button))
        End Function

        Private Sub OnButtonClick(sender As Object, e As EventArgs)
            RaiseEvent Click(sender, e)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>VB6's DataObject, the data of an OLE drop, over a Windows Forms drop: format 15 is a file drop, Files counts from 1.</summary>
    Public Class DataObject
        Private ReadOnly data As IDataObject

        Public Sub New(data As IDataObject)
            Me.data = data
        End Sub

        Public Function GetFormat(format As Short) As Boolean
            Return format = 15 AndAlso data.GetDataPresent(DataFormats.FileDrop)
        End Function

        Public ReadOnly Property Files(index As Integer) As String
            Get
                Return CType(data.GetData(DataFormats.FileDrop), String())(index - 1)
            End Get
        End Property
    End Class

    Public Module Support
        Public Function GetItemString(list As ListBox, index As Integer) As String
            Return CStr(list.Items(index))
        End Function

        ''' <summary>Sets an item; an index just past the last adds it, as a first drop on an empty list does.</summary>
        Public Sub SetItemString(list As ListBox, index As Integer, value As String)
            If index = list.Items.Count Then
                list.Items.Add(value)
            Else
                list.Items(index) = value
            End If
        End Sub

        ' 15 twips a pixel at 96 dpi.
        Public Function TwipsToPixelsX(twips As Double) As Integer
            Return CInt(twips / 15)
        End Function

        Public Function TwipsToPixelsY(twips As Double) As Integer
            Return CInt(twips / 15)
        End Function

        Public Function PixelsToTwipsX(pixels As Double) As Double
            Return pixels * 15
        End Function

        Public Function PixelsToTwipsY(pixels As Double) As Double
            Return pixels * 15
        End Function

        Public Function Format(expression As Object, Optional style As String = "") As String
            Return Strings.Format(expression, style)
        End Function
    End Module

End Namespace
