' Main window for a device reached over USB HID and serial ports. On load it allows only one
' running copy through a named mutex, fixes the thread culture to en-US, and asks
' HIDDLLInterface.ConnectToHID to look for the device. It then clears the mode radio buttons,
' disables the settings controls, fills the COM port list, and appends a timestamp line to
' temp.log in the working directory. The many form-level fields are working state kept across
' calls rather than locals.
Imports System.Threading
Imports System.IO
Imports System.IO.Directory
Imports System.IO.File
Imports System.Globalization
Imports System.IO.Ports


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class GARVEVEL_APP
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' These vendor and product ID constants are the pair that identifies the USB device.
    ''' </summary>
    Private Const VendorID1 As Integer = &H1781 ' USB vendor ID
    Private Const ProductID1 As Integer = &H7F0  ' USB product ID
    Private pHandle1 As Integer ' device handle
    Private objMutex As System.Threading.Mutex
    ' local buffers for storage of received data
    Private Const BufferInSize As Integer = 64 ' size of the Input buffer
    Private Const BufferOutSize As Integer = 64 ' size of the Output buffer
    ''' <summary>
    ''' In VB the bound in parentheses is the last index, so BufferInSize = 64 yields 65 bytes (0 to
    ''' 64), one more than the constant suggests.
    ''' </summary>
    Dim BufferIn(BufferInSize) As Byte
    Dim BufferOut(BufferOutSize) As Byte
    Dim TempBuffer(BufferInSize) As Byte

    Dim usbinbuffer As String
    Dim line As String
    Dim read_bt As Boolean
    Public DataReceived As Boolean
   
    Dim mask As Byte
    Dim bytes As Byte()
    Dim SaveString As String
    Dim temp_string_array() As String
    Dim temp_string As String
    Dim saveFileDialog1 As New SaveFileDialog
    Dim OpenFileDialog1 As New OpenFileDialog
    Dim sw As StreamWriter
    Dim sr As StreamReader
    Dim infoReader As System.IO.FileInfo
    Dim megabytes As Double
    Dim temp_uint As Integer
    Dim StringSeparators() As String = {";"}
    Dim StringSeparators1() As String = {" "}
    Dim CH(7) As String
    Dim CD(2) As String
    Dim time_stamp As Double
    Dim lineCount As Int32
    Dim lineCounter As Int32
    Dim OpenString As String
    Dim string_len As Integer
    Dim SaveString1 As String
    Dim data As String
    Dim tcp_connected As Byte
    Dim temp1 As Byte
    Dim temp As Double
    Dim parse_GPS(25) As String
    Dim GPS_parse_separator() As String = {","}
    Dim lat_degrees_string As String
    Dim lat_minutes_string As String
    Dim lon_degrees_string As String
    Dim lon_minutes_string As String
    Dim gprs_mode As Byte
    Dim MEM_INTERVAL As Byte
    Dim PRIMARY_BYTE0 As Byte
    Dim PRIMARY_BYTE1 As Byte
    Dim SECONDARY_BYTE0 As Byte
    Dim SECONDARY_BYTE1 As Byte
    Dim SMS_FRQ_BYTE0 As Byte
    Dim SMS_FRQ_BYTE1 As Byte
    Dim RADIUS_B0 As Byte
    Dim RADIUS_B1 As Byte
    Dim RADIUS_B2 As Byte
    Dim RADIUS_B3 As Byte
    Dim PORT_B0 As Byte
    Dim PORT_B1 As Byte
    Dim text_byte As Byte
    Dim lat As String
    Dim lat1 As Double
    Dim lat2 As Double
    Dim lon As String
    Dim lon1 As Double
    Dim lon2 As Double
    Dim alt As Double
    Dim altitude As Double
    Dim longitude As Double
    Dim latitude As Double
    Dim GPRMC As String
    Dim checksum As Integer
    Dim strChecksum As String
    Dim i As Int32
    Dim j As Int32
    Dim d As Double

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ComboBox_DATA_MODE As System.Windows.Forms.ComboBox
    Friend WithEvents RectangleShape5 As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Friend WithEvents RectangleShape3 As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Friend WithEvents RectangleShape1 As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents RectangleShape6 As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Friend WithEvents RectangleShape7 As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Friend WithEvents RectangleShape8 As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Friend WithEvents RectangleShape11 As Microsoft.VisualBasic.PowerPacks.RectangleShape

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub GARVEVEL_APP_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' initialize some parameters
        Application.EnableVisualStyles()
        ' The mutex is created unowned and kept in a field so that it stays held for as long as
        ' the form lives; every copy of the program shares it through the same name.
        objMutex = New System.Threading.Mutex(False, "MyApplicationName")
        ' A zero timeout makes WaitOne return at once: False means another process already owns
        ' the mutex, so this copy releases its handle, tells the user and stops with End.
        If objMutex.WaitOne(0, False) = False Then
            objMutex.Close()
            objMutex = Nothing
            MessageBox.Show("Another instance is already running!")
            End
        End If
        With Thread.CurrentThread
            ' Fixing the culture makes numbers format and parse with a period as the decimal
            ' separator, so "45.5" reads as 45.5 on any system locale. It also fixes the date
            ' pattern written to temp.log below.
            .CurrentCulture = New CultureInfo("en-US")
        End With
        Dim portArray() As String 'Declare 1 array which will collect serial ports that exist on the PC
        ' look for the device on program startup
        HIDDLLInterface.ConnectToHID(Me)
        read_bt = False ' So the program doesn't do the auto close upon clicking OK from the error box if not read
        DataReceived = True 'Here we declare variable datareceived which is a public variable saying that the ascii data have been received and recognized.
        RadioButton_SETTINGS.Checked = False
        RadioButton_REAL_TIME.Checked = False
        RadioButton_RT_ALL.Checked = False
        RadioButton_DOWNLOAD_MEMORY.Checked = False
        RadioButton_FORMAT_MEMORY.Checked = False
        RadioButton_SAVE.Checked = False
        ' Once the other modes are cleared, RadioButton1 is left as the only selected option.
        RadioButton1.Checked = True
        
        ' Every settings input and action button starts disabled. Nothing in this method turns
        ' them back on.
        Button_READ_SETTINGS.Enabled = False
        Button_APLLY_SETTINGS.Enabled = False
        ComboBox_OUT1.Enabled = False
        TextBox_SMS_NUMBER.Enabled = False
        ComboBox_ONTIME_OUT1.Enabled = False
        ComboBox_MEM.Enabled = False
        TextBox_SMS_CENTER.Enabled = False
        CheckBox_SMS_CENTER.Enabled = False
        TextBox_SMS_NUMBER.Enabled = False
        TextBox_SMS_FRQ.Enabled = False
        TextBox_RADIUS.Enabled = False
        TextBox_SMS_CENTER.Enabled = False
        TextBox_APN.Enabled = False
        TextBox_User.Enabled = False
        TextBox_Pass.Enabled = False
        TextBox_APN_Port.Enabled = False
        TextBox_IP.Enabled = False
        TextBox_TCP_Port.Enabled = False
        Button_server.Enabled = False
        TextBox_net_link.Enabled = False
        RadioButton1.Checked = True
        'Check if the port(s) is (are) there and add in the ComBox to choose one
        portArray = SerialPort.GetPortNames() ' get the names of all COM ports on this PC
        ' When no ports exist, the loop adds nothing and the combo box stays empty.
        If portArray Is Nothing Then
        Else
            For Each port As String In portArray
                ComboBox_COM.Items.Add(port)
            Next port
        End If
        Try

            ' Passing True opens the file for appending and creates it if it does not exist. The
            ' line written is an apostrophe followed by the current date and time.
            sw = My.Computer.FileSystem.OpenTextFileWriter(System.IO.Directory.GetCurrentDirectory() & "\temp.log", True)
            sw.WriteLine("'" & Format(Now, "General Date"))
            sw.Close()
        Catch ex As Exception
            ' A failure here only shows a message. The load still completes and the form opens
            ' normally.
            MsgBox("THE temp.log FILE CAN NOT BE OPENED." & vbCrLf & ex.Message, , "TEMP.LOG")
        End Try


    End Sub



End Class
