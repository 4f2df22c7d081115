' Windows Forms dialog that lets the user choose an output DXF file for route data. Before showing
' the form, the caller fills the public availability flags, point lists and property objects. On
' Load the flags enable the check boxes, and IsRteAvail controls two of them. The write button
' stays disabled until a path is chosen in the save dialog. That path is kept in lblDXFfile and
' read back by the write handler, which checks whether the file exists and asks whether to
' overwrite it.
Imports System.IO
Imports System.Math

Public Class frmDXF
    ''' <summary>
    ''' The caller must set these flags before the form loads, because Load reads them only once to
    ''' enable the check boxes.
    ''' </summary>
    Public IsGFKPAvail As Boolean
    Public IsGRKPAvail As Boolean
    Public IsEFKPAvail As Boolean
    Public IsERKPAvail As Boolean
    Public IsRteAvail As Boolean
    Public workspaces8 As String
    Public indexTP As Integer
    Public GFKPlist() As PointD
    Public GRKPlist() As PointD
    Public EFKPlist() As PointD
    Public ERKPlist() As PointD
    Public maxKP As Integer
    Public maxKPell As Integer
    Public listpnt() As PointD
    Public listseg() As Segment

    Public isProjDef As Boolean

    Public GFKPprop As KPprop
    Public GRKPprop As KPprop
    Public EFKPprop As KPprop
    Public ERKPprop As KPprop
    Public TPprop As RTEprop

    Private Sub frmDXF_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = My.Resources.MoonStar1
        Me.Height = 380
        CheckBox1.Enabled = IsGFKPAvail
        CheckBox2.Enabled = IsGRKPAvail
        CheckBox3.Enabled = IsEFKPAvail
        CheckBox4.Enabled = IsERKPAvail
        CheckBox5.Enabled = IsRteAvail
        CheckBox6.Enabled = IsRteAvail
        btWriteDXF.Enabled = False
        pgb1.Visible = False


    End Sub


    Private Sub btSelDXF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSelDXF.Click
        ' The chosen path is kept only in lblDXFfile.Text, and btWriteDXF_Click reads it back from
        ' there.
        If SaveDXFdialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            lblDXFfile.Text = SaveDXFdialog.FileName
            btWriteDXF.Enabled = True
        End If
    End Sub

    Private Sub btWriteDXF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btWriteDXF.Click
        'INITIALISATION****************
        Dim fileDXF As String = lblDXFfile.Text
        Dim linia(6) As PointD 'VETTORE CONTENENTE I DATI DI n SEGMENTI DI LINEA
        'FINE INITIALISATION***********
        If File.Exists(fileDXF) Then

            ' Button2 (Cancel) is the default button, so pressing Enter does not confirm the
            ' overwrite.
            Dim ris As DialogResult = MessageBox.Show("File exist! Do you want to overwrite?", "Warning", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2)
            If ris = Windows.Forms.DialogResult.OK Then

            End If
        End If

    End Sub


End Class
