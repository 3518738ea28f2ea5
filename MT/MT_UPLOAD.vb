Imports CustomClass

''' <summary>
''' The attachments dialog: lists the files kept for Param (form name, id) in the attachments folder and adds
''' chosen files there.
''' </summary>
Public Class MT_UPLOAD
    Inherits Form
    ''' <summary>
    ''' Param(0) and Param(1) must be set before the form loads, because Folder reads both.
    ''' </summary>
    Property Param As New List(Of Object)
    Friend ReadOnly L_FILE As New ListBox With {.Dock = DockStyle.Fill}
    WithEvents B_ADD As New Button With {.Text = "Add Files", .Dock = DockStyle.Bottom}

    Sub New()
        Text = "Attachments"
        Size = New Size(500, 350)
        StartPosition = FormStartPosition.CenterParent
        Controls.Add(L_FILE)
        Controls.Add(B_ADD)
    End Sub
    ReadOnly Property Folder As String
        Get
            ' Rebuilt from Attach_Path on each read, so the two Param values give one folder under
            ' the attachments root.
            Return IO.Path.Combine(Attach_Path, Param(0), Param(1))
        End Get
    End Property
    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        MyBase.OnLoad(e)
        MyLoadFile()
    End Sub
    Sub MyLoadFile()
        ' A missing folder shows an empty list instead of failing.
        L_FILE.DataSource = If(IO.Directory.Exists(Folder), IO.Directory.GetFiles(Folder).Select(AddressOf IO.Path.GetFileName).ToList, New List(Of String))
    End Sub
    Sub B_ADD_Click(ByVal sender As Object, ByVal e As EventArgs) Handles B_ADD.Click
        Using dlg As New OpenFileDialog With {.Multiselect = True}
            If dlg.ShowDialog = DialogResult.OK Then MyAddFile(dlg.FileNames)
        End Using
    End Sub
    Sub MyAddFile(ByVal p_files As String())
        ' Does nothing when the folder already exists.
        IO.Directory.CreateDirectory(Folder)
        For Each file In p_files
            ' A file with the same name as one already there replaces it. The list is reloaded
            ' afterwards so it shows the new files.
            IO.File.Copy(file, IO.Path.Combine(Folder, IO.Path.GetFileName(file)), True)
        Next
        MyLoadFile()
    End Sub
End Class
