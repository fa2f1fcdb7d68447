Imports System.Threading
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.ComponentModel

Partial Class frmMain
    Inherits System.Windows.Forms.Form
#Region "Código generado por el Diseñador de Windows Forms "
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents tmrRun As System.Windows.Forms.Timer
    Public WithEvents fraX As System.Windows.Forms.Panel
    Public WithEvents cmdMenu_4 As System.Windows.Forms.Button
    Public WithEvents cmdMenu_3 As System.Windows.Forms.Button
    Public WithEvents cmdConf As System.Windows.Forms.Button
    Public WithEvents cmdMenu_6 As System.Windows.Forms.Button
    Public WithEvents cmdMenu_5 As System.Windows.Forms.Button
    Public WithEvents cmdMenu_2 As System.Windows.Forms.Button
    Public WithEvents cmdMenu_1 As System.Windows.Forms.Button
    Public WithEvents cmdMenu_0 As System.Windows.Forms.Button
    Public WithEvents _Line1_2 As System.Windows.Forms.Label
    Public WithEvents _Line1_1 As System.Windows.Forms.Label
    Public WithEvents _Line1_0 As System.Windows.Forms.Label
    Public WithEvents fraBotones As System.Windows.Forms.Panel
    Friend WithEvents PageSetupDialog1 As System.Windows.Forms.PageSetupDialog
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents optX_FP As System.Windows.Forms.RadioButton
    Friend WithEvents optX_FVP As System.Windows.Forms.RadioButton
    Friend WithEvents optX_FV As System.Windows.Forms.RadioButton
    Friend WithEvents optX_FPT As System.Windows.Forms.RadioButton
    Friend WithEvents optX_FVT As System.Windows.Forms.RadioButton
    Friend WithEvents optExt As System.Windows.Forms.CheckBox
    Friend WithEvents estado As System.Windows.Forms.StatusBar
    Public WithEvents mnArchivo As System.Windows.Forms.MenuItem
    Public WithEvents mnNuevo As System.Windows.Forms.MenuItem
    Public WithEvents mnAbrir As System.Windows.Forms.MenuItem
    Public WithEvents mnDir As System.Windows.Forms.MenuItem
    Friend WithEvents StatusBarPanel1 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents StatusBarPanel2 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents StatusBarPanel3 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents StatusBarPanel4 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents mnAuto As System.Windows.Forms.MenuItem
    Friend WithEvents popup As System.Windows.Forms.ContextMenu
    Friend WithEvents pmRemove As System.Windows.Forms.MenuItem
    Friend WithEvents pmDelete As System.Windows.Forms.MenuItem
    Friend WithEvents tmrReadCommPort As System.Windows.Forms.Timer
    Friend WithEvents panel As System.Windows.Forms.Panel
    Friend WithEvents lblCursor As System.Windows.Forms.Label
    Friend WithEvents mnLoadCell As System.Windows.Forms.MenuItem
    Friend WithEvents StatusBarPanel5 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents StatusBarPanel6 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents chkAverage As System.Windows.Forms.CheckBox
    Friend WithEvents optComp As System.Windows.Forms.CheckBox
    Friend WithEvents grd As System.Windows.Forms.DataGridView
    Friend WithEvents popup2 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents chkWidth As System.Windows.Forms.CheckBox
    Friend WithEvents chkThermocouple As System.Windows.Forms.CheckBox
    Friend WithEvents chkSpring As System.Windows.Forms.CheckBox
    Friend WithEvents mnExportExcel As System.Windows.Forms.MenuItem
    Friend WithEvents chkCompensate As System.Windows.Forms.CheckBox
    Friend WithEvents chkInvert As System.Windows.Forms.CheckBox
    Friend WithEvents chkAverageLoops As System.Windows.Forms.CheckBox
    Friend WithEvents mnExportSpeed As System.Windows.Forms.MenuItem
    Friend WithEvents mnPass As System.Windows.Forms.MenuItem
    Friend WithEvents cmdUsers As System.Windows.Forms.Button
    Friend WithEvents optX_PFV As System.Windows.Forms.RadioButton
    Friend WithEvents fraRight As System.Windows.Forms.Panel
    Friend WithEvents chkPFVAvg As System.Windows.Forms.CheckBox
    Friend WithEvents chkMove As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' Shared fields exist once per process, not per form, so every frmMain instance sees the same
    ''' value.
    ''' </summary>
    Private Shared m_vb6FormDefInstance As frmMain
    Private Shared m_InitializingDefInstance As Boolean

    ''' <summary>
    ''' Windows Forms needs a single-threaded apartment on the UI thread. Without it, dialogs such
    ''' as page setup and print preview, the clipboard and OLE drag-and-drop can fail.
    ''' </summary>
    <System.STAThread()>
    Public Shared Sub Main()
        ' Main hands the My.Forms default instance to Application.Run, so the message loop ends
        ' when that form closes.
        Application.Run(My.Forms.frmMain)
    End Sub

    Public Sub New()
        MyBase.New()
        ' Only the first frmMain constructed can be stored as the shared instance, because later
        ' constructors find the field already set and skip this block.
        If m_vb6FormDefInstance Is Nothing Then
            ' When the shared flag m_InitializingDefInstance is set, the form being built is taken
            ' as the shared instance without any further check.
            If m_InitializingDefInstance Then
                m_vb6FormDefInstance = Me
            Else
                Try
                    ' Otherwise the form is stored only if its type declares the assembly's entry
                    ' point. This is the case when Main below starts the program. If reading the
                    ' entry point throws, the empty Catch leaves the field unset and construction
                    ' goes on.
                    If System.Reflection.Assembly.GetExecutingAssembly().EntryPoint.DeclaringType Is Me.GetType() Then
                        m_vb6FormDefInstance = Me
                    End If
                Catch
                End Try
            End If
        End If

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Disposing is False when this runs from the finalizer. In that case other managed objects may
    ''' already be finalized, so components is released only on an explicit Dispose.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base form is disposed after components, so the designer-created objects are released
        ' before the form's own handle.
        MyBase.Dispose(Disposing)
    End Sub
#End Region

    Dim simulate As Boolean
    Dim cambios As Boolean
    Dim conectado As Boolean
    Dim ruta As String

    Dim nombre_antiguo As String
    Dim ultimo_ensayo As Single
    Dim primero As Boolean
    Dim segundo As Boolean
    Dim resetDibuja As Boolean ' Vale true cuando estamos borrando una zona antes de salir con el programa y no hay que dibujar
    ' dado que hay una transferencia de datos por el puerto serie y NO se pueden mandar ordenes.

    Dim eco As Boolean ' TRUE cuando estamos contestando a un eco de los datos de TABLEADOR y no tiene
    ''' <summary>
    ''' The two comment lines around this field belong to eco, not to zonas.
    ''' </summary>
    Dim zonas() As Boolean
    ' que tratar con ellos.


    Dim mPos() As Single
    Dim mSpeed() As Single
    Dim mForce() As Single
    Dim vueltas_pos() As Integer

    Dim tmp_pos() As Single

    Dim spring_offsets() As Single

    Dim spring_slopes() As Single

    Dim cadena_maxspeed As String
    Dim cadena_maxforce As String
    Dim cadena_minforce As String
    Public Ften As Single
    Public Fcom As Single

    Public maxSec As Single 'Almacena el tiempo maximo
    Public maxPos As Single
    Public minSpeed As Single
    Public maxSpeed As Single
    Public maxtemp As Single
    Dim pos_max_speed As Integer
    Dim pos_min_speed As Integer

    Public MAX_POS As Single
    Public MIN_SPEED As Single
    Public MAX_SPEED As Single
    Public MAX_SEC As Single
    Public MAX_FORCE As Single
    Public MAX_TEMP As Single


    ''' <summary>
    ''' The margin is in pixels and is kept free at the side of the canvas before the plot starts.
    ''' </summary>
    Dim ml As Integer = 30             'Margen desde el lateral de la pantalla para poder dibujar
    Dim ox As Integer                 'Punto de origen (el (0,0) teorico)
    Dim ax As Integer                 'Abscisa a la que ha llegado el rayo
    Dim saltoX As Single               'Salto en milisegundos, que equivale a un incremento de pixel
    Dim salto_pos As Single
    Dim salto_celula As Single
    Dim salto_temp As Single
    Dim escalaX As Single             'Escala en pixel-milisegundo
    Dim escala_min_X As Single        'Escala minima para poder pintar bien la grafica en el ancho del lienzo
    Dim escala_pos As Single
    Dim escala_celula As Single
    Dim escala_temp As Single
    Dim ay As Single                  'Altura máxima de la grafica
    Dim oy As Single
    Dim pos As Long
    Dim ang_leido As Double
    Dim angulo_compensado As Double

    Dim comp_delay As Single         ' Este parámetro servirá para que la grafica esté en sincronismo con el giro del volante.

    ''' <summary>
    ''' The view is drawn from zoom, offsetx and offsety. These starting values give the first
    ''' drawing with no offset.
    ''' </summary>
    Dim zoom As Single = 1
    Dim offsety As Single = 0
    Dim offsetx As Single = 0
    Dim originY As Integer
    Dim originX As Integer
    ''' <summary>
    ''' The flag is set only while the curve is being dragged with the mouse, so panning code can
    ''' tell a drag from a simple click.
    ''' </summary>
    Dim moviendo As Boolean = False ' TRUE si estamos moviendo la gráfica con el ratón

    Dim curr_comp_rpm As Single
    Dim avg_ant As Double            ' Periodo de la muestra anterior, para detectar el hueco de la rueda
    Dim pos_vel_ant As Double        ' Posicion de la muestra anterior, para la velocidad
    Dim speed_ant, speed_ant2 As Double
    Dim Ox0, Oy0, Oy0_T, Ov0 As Integer ' Punto anterior de la curva (x, fuerza, temperatura, velocidad o posicion)
    Dim grd_rowindex As Integer

    ' Colores para los lapices para pintar con El metafile

    Dim pv As New System.Drawing.Pen(System.Drawing.Color.Green), pa As New System.Drawing.Pen(System.Drawing.Color.Blue), pr As New System.Drawing.Pen(System.Drawing.Color.Red), py As New System.Drawing.Pen(System.Drawing.Color.Yellow)

    ' Formularios secundarios
    Dim frmRunning_ As frmRunning
    Dim fauto As frmAuto
    Dim frmConfiguracion_ As frmConfiguracion

End Class
