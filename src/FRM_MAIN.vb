Imports System.Configuration
Imports CustomClass.CustomModule

''' <summary>
''' The main window: an MDI container whose menu opens the three screens. Main reads the settings and runs it.
''' </summary>
Public Class FRM_MAIN
    Inherits Form
    Public ReadOnly M_MAIN As New MenuStrip

    Sub New()
        Text = "CustomForm"
        IsMdiContainer = True
        WindowState = FormWindowState.Maximized
        M_MAIN.Items.Add("Assign Location by Class", Nothing, Sub() MyOpen(New CT_CLA_LOC))
        M_MAIN.Items.Add("Combine Sale Order by Class", Nothing, Sub() MyOpen(New CT_MUL_SO))
        M_MAIN.Items.Add("PO by Vendor", Nothing, Sub() MyOpen(New CT_VEN_PO))
        MainMenuStrip = M_MAIN
        Controls.Add(M_MAIN)
    End Sub
    Sub MyOpen(ByVal p_form As Form)
        p_form.MdiParent = Me
        p_form.Show()
    End Sub
    ''' <summary>
    ''' Fills CustomModule from the settings and creates the main window F.
    ''' </summary>
    Shared Sub MyStart()
        Dim s = ConfigurationManager.AppSettings
        ConnectionString = String.Format("Server={0};Port={1};Database={2};Uid={3};Pwd={4};SslMode=None", s("Server"), s("Port"), s("Database"), s("User"), s("Password"))
        UID = s("UID")
        Custom_Client = s("Client")
        Attach_Path = IO.Path.Combine(Application.StartupPath, s("AttachPath"))
        F = New FRM_MAIN
    End Sub
    Shared Sub Main()
        Application.EnableVisualStyles()
        MyStart()
        Application.Run(F)
    End Sub
End Class
