' A form whose buttons each set one byte to 255 in the shared file c:\Arqui\emu8086.hw, at records
' 145, 146 or 147 depending on the button, while a timer keeps writing &HFF to port &H6F through
' io.WRITE_IO_BYTE. The window's position and size are restored when it loads and saved when it
' closes. A shared default instance lets other code reach one copy of the form through
' DefInstance.
Option Strict Off
Option Explicit On
Friend Class frmInterrupt
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Backs DefInstance; the flag below is set only while DefInstance is building a new copy.
	''' </summary>
	Private Shared m_vb6FormDefInstance As frmInterrupt
	Private Shared m_InitializingDefInstance As Boolean
	
	Private visualControls() As String = New String() {"components", "ToolTipMain", "cmd_INT90h", "Timer1", "cmdExit", "lblIntLabel1"}

	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		' The new form becomes the default instance only if none is stored and either DefInstance
		' is creating it or this form is the entry point's declaring type; reflection errors are
		' swallowed.
		If m_vb6FormDefInstance Is Nothing Then
			If m_InitializingDefInstance Then
				m_vb6FormDefInstance = Me
			Else
				Try
					If Not System.Reflection.Assembly.GetExecutingAssembly.EntryPoint Is Nothing AndAlso System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType() Then
						m_vb6FormDefInstance = Me
					End If
				Catch
				End Try
			End If
		End If
		'This call is required by the Windows Form Designer.
		InitializeComponent()
        ' Passing False adds no handler, since Form_Closed is already bound by its Handles clause.
        ReLoadForm(False)
	End Sub
	
	Private Sub cmdExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        ' Ends the process at once, so this path does not pass through Form_Closed and the window
        ' state is not saved.
        Environment.Exit(0)
	End Sub
	
	Private Sub Form_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' Position is applied before size.
        mWinState.GetWindowPos(Me)
        mWinState.GetWindowSize(Me)
	End Sub
	
	Private Sub Form_Closed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Closed
        mWinState.SaveWindowState(Me)
	End Sub
	
    Private Sub Timer1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer1.Tick
        Try
            ' Runs on every tick; a failed write only prints a debug line, so the timer keeps
            ' going.
            Call io.WRITE_IO_BYTE(&H6F, &HFF)
        Catch
            Debug.WriteLine("err1")
        End Try
    End Sub

    Private Sub cmd_INT90h_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmd_INT90h.Click
        Dim emu As Integer   ' declara una variable para asignar un manejador de archivo
        emu = FreeFile()

        ' Dir returns an empty string when the folder is missing.
        If Dir("c:\Arqui", vbDirectory) = "" Then  'si el directorio de direcciones no existe, lo crea
            MkDir("c:\Arqui")
        End If

        ' With record length 1 each record is one byte, so record N sits at byte offset N-1.
        FileOpen(emu, "c:\Arqui\emu8086.hw", OpenMode.Random, OpenAccess.Default, OpenShare.Shared, 1)
        Dim Reg As Byte
        Reg = 255
        ' Record 145 is byte offset 144.
        FilePut(emu, Reg, 145)
        FileClose(emu)
    End Sub
    Private Sub cmd_INT91h_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmd_INT91h.Click
        Dim emu As Integer   ' declara una variable para asignar un manejador de archivo
        emu = FreeFile()

        If Dir("c:\Arqui", vbDirectory) = "" Then  'si el directorio de direcciones no existe, lo crea
            MkDir("c:\Arqui")
        End If

        FileOpen(emu, "c:\Arqui\emu8086.hw", OpenMode.Random, OpenAccess.Default, OpenShare.Shared, 1)
        Dim Reg As Byte
        Reg = 255
        ' Same steps as INT90h, but record 146.
        FilePut(emu, Reg, 146)
        FileClose(emu)
    End Sub
    Private Sub cmd_INT92h_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmd_INT92h.Click
        Dim emu As Integer   ' declara una variable para asignar un manejador de archivo
        emu = FreeFile()

        If Dir("c:\Arqui", vbDirectory) = "" Then  'si el directorio de direcciones no existe, lo crea
            MkDir("c:\Arqui")
        End If

        FileOpen(emu, "c:\Arqui\emu8086.hw", OpenMode.Random, OpenAccess.Default, OpenShare.Shared, 1)
        Dim Reg As Byte
        Reg = 255
        ' Same again, record 147.
        FilePut(emu, Reg, 147)
        FileClose(emu)
    End Sub

    Public Shared Property DefInstance() As frmInterrupt
        Get
            ' A disposed form is replaced, so a closed window is recreated on the next access.
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = CreateInstance()
                m_InitializingDefInstance = False
            End If
            Return m_vb6FormDefInstance
        End Get
        Set(ByVal Value As frmInterrupt)
            m_vb6FormDefInstance = Value
        End Set
    End Property

    Public Shared Function CreateInstance() As frmInterrupt
        Return New frmInterrupt()
    End Function

    Public Sub ReLoadForm(ByVal addEvents As Boolean)
        'This code simulates the VB6 load and unload events.

        If addEvents Then
            AddHandler Me.Closed, AddressOf Me.Form_Closed
        End If

    End Sub
End Class
