' Defines the main calibration window and the program's entry point. Main builds the form and runs
' its message loop. The constructor fixes the thread culture, lets environment variables replace
' the default setup and calibration folders, then builds the controls. The fields hold the folder
' paths, the last calibration values, the selected mobile filters and a shared CMUCalFunctions
' object for the form's handlers.
Imports System
Imports Microsoft.Win32
Imports System.IO
Imports System.Threading
Imports System.Globalization

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region " Class-level Declarations "

    Private Const Version As String = "1.6.2"

    Private ProgramDir As String = "C:\Program Files\Bellefen&Prisator\1GA50"  'Directory where the setup files located

    Private WorkingDir As String = "D:\UPV\1GA50"       'Directory where the calibration files saved to

    ''' <summary>
    ''' Every calibration value field starts at this constant rather than Double.NaN.
    ''' </summary>
    Private Const NaN As Double = 3.402823466385E+38

    Private DecoderCalValue As Double = NaN  'Place holder for last retrieved value
    Private EncoderCalValue As Double = NaN
    Private MobileInCalValue As Double = NaN
    Private MobileOutCalValue As Double = NaN

    Private Calib As New CMUCalFunctions 'Object containing the cmu calibration functions.

    Private MobileInCalFilter As String = String.Empty  'Current Filter selected
    Private MobileOutCalFilter As String = String.Empty

#End Region

#Region " main() and Form1.Initialize"

    Sub New()
        ' An empty name gives the invariant culture, so numbers parse and format the same on any
        ' machine locale.
        System.Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo("")
        ' The environment variables UPV_PROGRAM_DIR and UPV_WORKING_DIR, where set, point the two
        ' folders at this machine.
        ProgramDir = If(Environment.GetEnvironmentVariable("UPV_PROGRAM_DIR"), ProgramDir)
        ' The two-argument If keeps the field's default only when the variable is Nothing, that
        ' is, not set.
        WorkingDir = If(Environment.GetEnvironmentVariable("UPV_WORKING_DIR"), WorkingDir)
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Windows Forms needs a single-threaded apartment on the UI thread.
    ''' </summary>
    <STAThread()> _
    Public Shared Sub Main()
        Dim Form1 As New Form1
        ' Blocks until the form closes.
        Application.Run(Form1)
    End Sub

#End Region

#Region " Dispose "

    ''' <summary>
    ''' Releases the designer's components only on an explicit Dispose, never from the finalizer.
    ''' </summary>
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

#End Region

#Region " Windows Form Designer generated code "

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents DecoderCalButton1 As System.Windows.Forms.Button
    Friend WithEvents UplinkIOCalButton As System.Windows.Forms.Button
    Friend WithEvents DownlinkIOCalButton As System.Windows.Forms.Button
    Friend WithEvents CloseButton As System.Windows.Forms.Button
    Friend WithEvents NetworkLoopIOCalButton As System.Windows.Forms.Button
    Friend WithEvents MobileLoopIOCalButton As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents DecoderCalBrowseButton1 As System.Windows.Forms.Button
    Friend WithEvents DecoderCalBrowseButton2 As System.Windows.Forms.Button
    Friend WithEvents EncoderCalBrowseButton1 As System.Windows.Forms.Button
    Friend WithEvents EncoderCalBrowseButton2 As System.Windows.Forms.Button
#End Region

End Class
