Imports System.Runtime.InteropServices
Imports System.Drawing.Imaging
Imports Npgsql
Imports System.Data.SQLite
Imports System.Security.Cryptography
''' <summary>
''' Form that photographs a customer collecting a leftover balance and stamps the photo with the
''' time. On ACEPTAR it saves the photo, writes one cash entry to the local till database and writes
''' one payment row to the central database. VALOR and CONTRATO must be set before ACEPTAR is
''' pressed.
''' </summary>
Public Class remanente_datos

    '-------------------------------------
    ' CONSTANT DECLARATIONS USED IN CODE
    '-------------------------------------
    Private Const WM_CAP As Short = &H400S
    ''' <summary>
    ''' Capture messages are offsets from &amp;H400 (1024), so connect is 1034, copy is 1054 and
    ''' preview is 1074.
    ''' </summary>
    Private Const WM_CAP_DRIVER_CONNECT As Int32 = WM_CAP + 10
    Private Const WM_CAP_DRIVER_DISCONNECT As Int32 = WM_CAP + 11
    Private Const WM_CAP_EDIT_COPY As Int32 = WM_CAP + 30
    Private Const WM_CAP_SET_PREVIEW As Int32 = WM_CAP + 50
    Private Const WM_CAP_SET_PREVIEWRATE As Int32 = WM_CAP + 52
    Private Const WM_CAP_SET_SCALE As Int32 = WM_CAP + 53
    Private Const WS_CHILD As Int32 = &H40000000
    Private Const WS_VISIBLE As Int32 = &H10000000
    ''' <summary>
    ''' These are combined as SWP_NOMOVE Or SWP_NOZORDER = 6, so SetWindowPos changes only the size
    ''' and ignores HWND_BOTTOM.
    ''' </summary>
    Private Const SWP_NOMOVE As Short = &H2S
    Private Const SWP_NOSIZE As Short = 1
    Private Const SWP_NOZORDER As Short = &H4S
    Private Const HWND_BOTTOM As Short = 1

    '-------------------------------------
    ' API FUNCTION DECLARATIONS
    '-------------------------------------
    Declare Function SendMessage Lib "user32" Alias "SendMessageA" (ByVal hwnd As Int32, ByVal wMsg As Int32, ByVal wParam As Int32, <MarshalAs(UnmanagedType.AsAny)> ByVal lParam As Object) As Int32
    Declare Function SetWindowPos Lib "user32" Alias "SetWindowPos" (ByVal hwnd As Int32, ByVal hWndInsertAfter As Int32, ByVal x As Int32, ByVal y As Int32, ByVal cx As Int32, ByVal cy As Int32, ByVal wFlags As Int32) As Int32
    Declare Function DestroyWindow Lib "user32" (ByVal hndw As Int32) As Boolean
    Declare Function capCreateCaptureWindowA Lib "avicap32.dll" (ByVal lpszWindowName As String, ByVal dwStyle As Int32, ByVal x As Int32, ByVal y As Int32, ByVal nWidth As Int32, ByVal nHeight As Short, ByVal hWndParent As Int32, ByVal nID As Int32) As Int32
    Declare Function capGetDriverDescriptionA Lib "avicap32.dll" (ByVal wDriver As Short, ByVal lpszName As String, ByVal cbName As Int32, ByVal lpszVer As String, ByVal cbVer As Int32) As Boolean

    '-----------------------------------------
    ' VARIABLE DECLARATIONS NEEDED FOR CODE
    '-----------------------------------------
    Private iDevice As Integer = 0 'Current device ID
    Dim hHwnd As Integer 'Handle to preview window
    Public p As PictureBox
    Public VALOR As Double
    Public CONTRATO As String


    Private Sub remanente_datos_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The list must be filled first. LoadDeviceList always leaves at least one item, so
        ' selecting index 0 cannot fail.
        LoadDeviceList()                        ' load the list of suitable devices

        lstDevices.SelectedIndex = 0
        'connect to the device
        iDevice = lstDevices.SelectedIndex

        Call OpenPreviewWindow()                ' open the previewwindow

    End Sub
    ''' <summary>
    ''' Asks avicap32 for driver indexes 0, 1, 2... and stops at the first index that returns False,
    ''' so drivers after a gap are not listed.
    ''' </summary>
    Private Sub LoadDeviceList()
        ' Fixed 100-character buffers. The 100 passed in the call below must not exceed their
        ' length.
        Dim strName As String = Space(100)              ' name of the device
        Dim strVer As String = Space(100)               ' version of the device
        Dim bReturn As Boolean                          ' return value
        Dim x As Integer = 0                            ' index value

        ' Fill the listbox with the webcam names
        Do
            ' Get Driver name and version
            bReturn = capGetDriverDescriptionA(x, strName, 100, strVer, 100)

            If bReturn Then
                lstDevices.Items.Add(strName.Trim) ' add name of the device
            End If

            x += 1
        Loop Until bReturn = False

        ' The placeholder keeps the list non-empty when no driver is found.
        If lstDevices.Items.Count <= 0 Then lstDevices.Items.Add("NO HAY DISPOSITIVOS")
    End Sub
    ''' <summary>
    ''' Creates a 640x480 capture window as a child of picCapture, then shrinks it to the picture
    ''' box size (458x271 at designer size). A preview rate of 66 ms is about 15 frames per second.
    ''' If the driver does not connect, the window is destroyed straight away.
    ''' </summary>
    Private Sub OpenPreviewWindow()
        ' open Preview window in picturebox
        hHwnd = capCreateCaptureWindowA(iDevice, WS_VISIBLE Or WS_CHILD, 0, 0, 640, 480, picCapture.Handle.ToInt32, 0)

        ' connect to the device
        If SendMessage(hHwnd, WM_CAP_DRIVER_CONNECT, iDevice, 0) Then

            ' set the preview scale
            SendMessage(hHwnd, WM_CAP_SET_SCALE, True, 0)

            ' set the preview rate (ms)
            SendMessage(hHwnd, WM_CAP_SET_PREVIEWRATE, 66, 0)

            ' start previewing the image
            SendMessage(hHwnd, WM_CAP_SET_PREVIEW, True, 0)

            ' resize window to fit in picturebox
            SetWindowPos(hHwnd, HWND_BOTTOM, 0, 0, picCapture.Width, picCapture.Height, SWP_NOMOVE Or SWP_NOZORDER)
        Else
            ' error connecting to device close window
            DestroyWindow(hHwnd)
        End If
    End Sub

    ''' <summary>
    ''' Grabs the current frame through the clipboard, which replaces whatever the user had copied.
    ''' After a successful grab the preview is closed, so the picture box keeps the still frame.
    ''' </summary>
    Private Sub KryptonButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KryptonButton1.Click
        ' Copy current frame to the clipboard; once the preview is closed nothing is copied, so an
        ' earlier frame is not taken again.
        Clipboard.Clear()
        SendMessage(hHwnd, WM_CAP_EDIT_COPY, 0, 0)

        ' Get an IDataobject that holds the clipboard data
        Dim Imdata As IDataObject = Clipboard.GetDataObject()
        Dim gr As Graphics
        ' Check the datatype contained as a bitmap
        If Imdata.GetDataPresent(GetType(Bitmap)) Then

            ' Convert clipboard data to Bitmap data
            Dim bmpDest As Bitmap = CType(Imdata.GetData(GetType(Bitmap)), Bitmap)

            ' Set the picturebox image to the webcam picture
            picCapture.Image = bmpDest

            ' close the preview window to preserve memory
            closepreviewWindow()
            ' The timestamp is drawn into the new frame itself, so the saved file carries it. MMMM
            ' writes the month name in the current culture.
            gr = Graphics.FromImage(picCapture.Image)
            Using fuente As New System.Drawing.Font("arial", 24, System.Drawing.FontStyle.Bold)
                gr.DrawString(Now.ToString("yyyy-MMMM-dd HH:mm:ss"), fuente, Brushes.Green, 0, 0)
            End Using
            gr.Dispose()
        End If


    End Sub
    Private Sub closepreviewWindow()
        ' disconnect from the device
        SendMessage(hHwnd, WM_CAP_DRIVER_DISCONNECT, True, 0)

        ' close the window
        DestroyWindow(hHwnd)
    End Sub

    ''' <summary>
    ''' The photo is saved before any database write, so a failed save records no cash or payment.
    ''' The form stays disabled meanwhile to block repeated clicks, and each early exit re-enables
    ''' it.
    ''' </summary>
    Private Sub KryptonButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KryptonButton2.Click
        Me.Enabled = False
        Dim RUTA As String
        Dim nb As String
        ' The file name is characters 2-4 of the upper-cased Windows user name plus a 14-digit
        ' timestamp. For example, user "admin" gives "DMI" + 14 digits + ".jpg"; a shorter user name
        ' gives fewer characters.
        nb = Mid(Environment.UserName.ToUpper, 2, 3) + Now.ToString("yyyyMMddHHmmss") + ".jpg"

        ' Photos go in a REMS subfolder of the saveImage setting, which is created on first use.
        RUTA = My.Computer.FileSystem.CombinePath(GetSetting("prendario", "keys", "saveImage", ""), "REMS")
        If (System.IO.Directory.Exists(RUTA) = False) Then  'verifica que la ruta exita, sino crea
            System.IO.Directory.CreateDirectory(RUTA)

        End If
        RUTA = My.Computer.FileSystem.CombinePath(RUTA, nb)
        ' Two saves by the same user within one second produce the same name. The click is refused
        ' rather than overwriting the earlier photo.
        If (System.IO.File.Exists(RUTA) = True) Then

            MsgBox("ERROR AL PROCESAR IMAGEN, INTENTA DENUEVO")
            Me.Enabled = True
            Exit Sub
        End If
        Try
            picCapture.Image.Save(RUTA, ImageFormat.Jpeg)
        Catch ex As Exception
            MsgBox("no se pudo procesar la imagen, intenta denuevo")
            Me.Enabled = True
            Exit Sub
        End Try

        ' The central payment row is written first, so a server that can't be reached leaves no till
        ' entry; then the till entry. Both use the same VALOR and CONTRATO.
        Try
            APLICA_PAGO(nb)
            INICIA_CAJA(VALOR, "REMANENTE", "ABONO", CONTRATO, "COBRO DE REMANENTE")
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        Me.Enabled = True
    End Sub
    ''' <summary>
    ''' foto is the bare file name, not the full path. The date comes from the database server's
    ''' current_date, not the local clock. usuario is the Windows user rather than the till user
    ''' setting.
    ''' </summary>
    Private Sub APLICA_PAGO(ByVal foto)
        Using cn As New NpgsqlConnection(driver)
            Using cmd As New NpgsqlCommand("insert into remanentes_cobrados (importe,contrato,fecha_cobro,foto_cliente,usuario) values (@importe,@contrato,current_date,@foto,@usuario)", cn)

                cmd.Parameters.AddWithValue("@importe", VALOR)
                cmd.Parameters.AddWithValue("@contrato", CONTRATO)
                cmd.Parameters.AddWithValue("@foto", foto)
                cmd.Parameters.AddWithValue("@usuario", Environment.UserName.ToUpper)
                cn.Open()
                cmd.ExecuteNonQuery()
                cn.Close()
            End Using
        End Using
    End Sub
    Private Function md5bmp()
        On Error Resume Next

        Dim bmp As Bitmap = picCapture.Image
        'carga bits de la imagen 
        Dim imgBoundary As New Rectangle(0, 0, bmp.Width, bmp.Height)
        Dim imgBitmapDatos = bmp.LockBits(imgBoundary, ImageLockMode.ReadWrite, bmp.PixelFormat)
        Dim ptrimgBitmapData As IntPtr = imgBitmapDatos.Scan0
        Dim imgByteLength As Integer = imgBitmapDatos.Stride * bmp.Height
        Dim imgBytes(imgByteLength - 1) As Byte
        Marshal.Copy(ptrimgBitmapData, imgBytes, 0, imgByteLength)
        bmp.UnlockBits(imgBitmapDatos)
        'carga bits de la imagen fin

        Dim ProviderMD5 As New MD5CryptoServiceProvider
        Dim ByteHash() As Byte
        ByteHash = ProviderMD5.ComputeHash(imgBytes)
        Dim sb As New System.Text.StringBuilder
        Dim I As Byte
        For Each I In ByteHash
            sb.Append(I.ToString("X2"))
        Next

        Return sb.ToString

    End Function

    ''' <summary>
    ''' Adds one row to tmp_dinero with the amount as capital and every other charge column set to
    ''' zero. A concepto of "NO" means "not given" and is replaced by operacion, so the literal text
    ''' NO cannot be stored as a concept.
    ''' </summary>
    Public Sub INICIA_CAJA(ByVal IMPORTE As Double, ByVal operacion As String, ByVal tipo As String, ByVal CONTRATO As String, Optional ByVal concepto As String = "NO")
        Dim query As String
        If concepto = "NO" Then concepto = operacion
        query = "insert into tmp_dinero (operacion,concepto,capital,interes,almacenaje,int_mor,alm_mor,penalizacion,comision,iva,usuario,fecha,hora,contrato,prenda,referencia,tipo,red) values(@operacion,@concepto,@capi,0,0,0,0,0,0,0,@user,@fecha,@hora,@contrato,0,@user,@tipo,0)"
        Using cn As New SQLiteConnection(lite_caja)
            Using cmd As New SQLiteCommand(query, cn)
                cmd.Parameters.AddWithValue("@operacion", operacion)
                cmd.Parameters.AddWithValue("@concepto", concepto)
                cmd.Parameters.AddWithValue("@capi", IMPORTE)
                ' The till user setting fills both usuario and referencia.
                cmd.Parameters.AddWithValue("@user", GetSetting("Prendario", "keys", "user", ""))
                ' Date and time are stored as text in yyyy-MM-dd and HH:mm:ss form.
                cmd.Parameters.AddWithValue("@fecha", Now.ToString("yyyy-MM-dd"))
                cmd.Parameters.AddWithValue("@hora", Now.ToString("HH:mm:ss"))
                cmd.Parameters.AddWithValue("@tipo", tipo)
                cmd.Parameters.AddWithValue("@contrato", CONTRATO)
                cn.Open()
                cmd.ExecuteNonQuery()
                cn.Close()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Each Windows user has a separate till database. For example, home setting "D:\datos" and
    ''' user "admin" give "Data Source=D:\datos\ADMIN\caja.s3db;".
    ''' </summary>
    Public Function lite_caja() As String  'Devuelve la cadena de conexion con la base de datos de la caja
        Dim ruta As String

        ruta = GetSetting("prendario", "keys", "home")
        ruta = My.Computer.FileSystem.CombinePath(ruta, Environment.UserName.ToUpper)
        ruta = My.Computer.FileSystem.CombinePath(ruta, "caja.s3db")

        Return "Data Source=" + ruta + ";"
    End Function
End Class
