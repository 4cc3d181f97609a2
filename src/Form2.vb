Imports System.IO
Imports System.IO.IsolatedStorage
Imports System.Security.Cryptography
Imports System
Imports System.Threading
Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Form2
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each control field is declared WithEvents, so any Handles clause on this form attaches to
    ''' whatever instance the field holds, and assigning a different control to one of these fields
    ''' moves those handlers to the new instance.
    ''' </summary>
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    ''' <summary>
    ''' Four OpenFileDialog and two SaveFileDialog components are declared, and each one keeps its
    ''' own FileName and Filter settings between uses.
    ''' </summary>
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    ''' <summary>
    ''' Seven separate ToolTip components are declared, and each keeps its own delay and display
    ''' settings for the controls it is attached to.
    ''' </summary>
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ToolTip2 As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' This is a Windows Forms timer, so its Tick event runs on the UI thread and can update
    ''' controls directly, unlike code running on the Thread fields below.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents ProgressBar2 As System.Windows.Forms.ProgressBar
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents CheckBox4 As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents OpenFileDialog2 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialog2 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents ToolTip3 As System.Windows.Forms.ToolTip
    Friend WithEvents ToolTip4 As System.Windows.Forms.ToolTip
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents PictureBox6 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents OpenFileDialog3 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents OpenFileDialog4 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Label_d As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents PictureBox7 As System.Windows.Forms.PictureBox
    Friend WithEvents ToolTip5 As System.Windows.Forms.ToolTip
    Friend WithEvents PictureBox8 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox9 As System.Windows.Forms.PictureBox
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents AboutConcealToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolTip6 As System.Windows.Forms.ToolTip
    Friend WithEvents ToolTip7 As System.Windows.Forms.ToolTip
    Friend WithEvents ReadmeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HomepageToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStrip2 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents CloseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MinimizeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ReadmeToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MinimizeToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CloseToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' In VB.NET one As clause applies to every name in the list, so all four are Strings; the same
    ''' holds for the other multi-name declarations below.
    ''' </summary>
    Public fstring1, fstring2, fstring3, fstring4 As String
    ''' <summary>
    ''' VB array bounds are inclusive, so each buffer holds 1,000,001 bytes. Both buffers are
    ''' allocated whenever the form is constructed, before InitializeComponent runs.
    ''' </summary>
    Private buffer1(1000000) As Byte
    Private buffer2(1000000) As Byte
    ''' <summary>
    ''' These are declared Int64 so that byte counts and file lengths past Integer's 2,147,483,647
    ''' limit still fit.
    ''' </summary>
    Private countbyte1 As Int64 = 0
    Private countbyte2 As Int64 = 0
    Private countbyte3 As Int64 = 0
    Private flen1 As Int64 = 0
    Private flen2 As Int64 = 0
    Private currentbyte1, currentbyte2, currentbyte3 As Integer
    ''' <summary>
    ''' All four stream fields start as Nothing and hold no open file until a FileStream is
    ''' assigned.
    ''' </summary>
    Private fstream1, fstream2, fstream3, fstream4 As FileStream
    ''' <summary>
    ''' Each of the four algorithm types is declared as a pair of providers with a matching pair of
    ''' CryptoStream fields, and all of them start as Nothing.
    ''' </summary>
    Private crypt1, crypt2 As DESCryptoServiceProvider
    Private crypt_stream1, crypt_stream2 As CryptoStream
    Private crypt3, crypt4 As RijndaelManaged
    Private crypt_stream3, crypt_stream4 As CryptoStream
    Private crypt5, crypt6 As RC2CryptoServiceProvider
    Private crypt_stream5, crypt_stream6 As CryptoStream
    Private crypt7, crypt8 As TripleDESCryptoServiceProvider
    Private crypt_stream7, crypt_stream8 As CryptoStream
    Private pwd As String
    Private stream_read1, stream_read2 As StreamReader
    ''' <summary>
    ''' These ten Thread fields hold no thread until one is created and assigned. Windows Forms
    ''' controls may only be touched from the UI thread, so code running on these threads cannot
    ''' update the controls directly.
    ''' </summary>
    Private thr_1, thr_2, thr_3, thr_4, thr_5, thr_6, thr_7, thr_8, thr_9, thr_10 As Threading.Thread
    Public ptr1, len1 As Integer
    ''' <summary>
    ''' The explicit Nothing matches the default for String fields, so substr2 through substr5 start
    ''' out the same way.
    ''' </summary>
    Public substr1 As String = Nothing
    Public ptr2, len2 As Integer
    Public substr2 As String
    Public len3, ptr3 As Integer
    Public substr3 As String
    Public len4, ptr4 As Integer
    Public substr4, substr5 As String
    Private proc As System.Diagnostics.Process
    ''' <summary>
    ''' Each array has an upper bound of 7, which gives 8 bytes, the DES key length.
    ''' </summary>
    Private keyg1(7), keyg(7) As Byte
    Private keyf1 As String = Nothing
    Private keyf As String = Nothing
    ''' <summary>
    ''' An upper bound of 15 gives 16-byte arrays, the 128-bit key size that RijndaelManaged
    ''' accepts.
    ''' </summary>
    Private keyg1_aes(15), keyg_aes(15) As Byte
    ''' <summary>
    ''' These are 12 bytes, a 96-bit key, which falls within RC2's 40-to-128-bit key range.
    ''' </summary>
    Private keyg1_rc2(11), keyg_rc2(11) As Byte
    ''' <summary>
    ''' These are 8 bytes, matching RC2's 64-bit block size, which is the IV length it requires.
    ''' </summary>
    Private keyg1_rc2_iv(7), keyg_rc2_iv(7) As Byte
    ''' <summary>
    ''' At 24 bytes these hold a 192-bit key, the three-key form of TripleDES.
    ''' </summary>
    Private keyg1_tdes(23), keyg_tdes(23) As Byte
    ''' <summary>
    ''' These are 8 bytes because TripleDES has a 64-bit block and its IV must match that size.
    ''' </summary>
    Private keyg1_tdes_iv(7), keyg_tdes_iv(7) As Byte
    Private st, working_file As String
    Private flag1 As Boolean = False
    Private flag2 As Boolean = False
    Private flag3 As Boolean = False
    Private flag4 As Boolean = False
    Private str1 As String = Nothing
    Private ctr1 As Integer = 0
    Private substr_folder As String = Nothing
    Private file_list() As String = Nothing
    Private folder_list() As String = Nothing
    Private rootf As String
    Private thr_folder As Threading.Thread
    Private flag_chk As Boolean = False
    Private files As String = Nothing
    Private folders As String = Nothing
    Private flag_f1 As Boolean = False
    Private flag_f2 As Boolean = False
    ''' <summary>
    ''' These two flags start True, unlike the other Boolean flags here, which start False.
    ''' </summary>
    Private flag_mouseleft As Boolean = True
    Private flag_mouseleft2 As Boolean = True
    ''' <summary>
    ''' As New gives each name its own Point, and both start at (0, 0).
    ''' </summary>
    Private x_loc, y_loc As New Point
    Private bit As Integer
    Private thr_move1, thr_move2, thr_move3, thr_move4 As Threading.Thread
    ''' <summary>
    ''' Public fields like these can be read and set by any code holding this form instance, not
    ''' only by the form itself.
    ''' </summary>
    Public drag_path1, drag_path2 As String
    Public encrypting As Boolean = False
    Public decrypting As Boolean = False
    Public new_path As String = Nothing
    Public delete_source As Boolean = False

    ''' <summary>
    ''' Each header array is the same length as its algorithm's key array: 8 bytes here, 16 for AES,
    ''' 12 for RC2, 24 for TDES, and 8 for the FAST set.
    ''' </summary>
    Public header(7) As Byte
    Public getextlen As String = Nothing
    ''' <summary>
    ''' Upper bounds run from 2 to 10, so these arrays hold 3 through 11 bytes, growing by one byte
    ''' at each step.
    ''' </summary>
    Public readbyt1(2), readbyt2(3), readbyt3(4), readbyt4(5), readbyt5(6), readbyt6(7), readbyt7(8), readbyt8(9), readbyt9(10) As Byte
    Private bool_des As Boolean = False

    '#AES
    Public header_aes(15) As Byte
    Public getextlen3 As String = Nothing
    ''' <summary>
    ''' Bounds of 4 to 12 give lengths of 5 through 13 bytes; the RC2, TDES and FAST sets use the
    ''' same lengths.
    ''' </summary>
    Public aes_readbyt1(4), aes_readbyt2(5), aes_readbyt3(6), aes_readbyt4(7), aes_readbyt5(8), aes_readbyt6(9), aes_readbyt7(10), aes_readbyt8(11), aes_readbyt9(12) As Byte
    Private bool_aes As Boolean = False

    '#RC2
    Public header_rc2(11) As Byte
    Public getextlen4 As String = Nothing
    Public rc2_readbyt1(4), rc2_readbyt2(5), rc2_readbyt3(6), rc2_readbyt4(7), rc2_readbyt5(8), rc2_readbyt6(9), rc2_readbyt7(10), rc2_readbyt8(11), rc2_readbyt9(12) As Byte
    Private bool_rc2 As Boolean = False

    '#TDES
    Public header_tdes(23) As Byte
    Public getextlen5 As String = Nothing
    Public tdes_readbyt1(4), tdes_readbyt2(5), tdes_readbyt3(6), tdes_readbyt4(7), tdes_readbyt5(8), tdes_readbyt6(9), tdes_readbyt7(10), tdes_readbyt8(11), tdes_readbyt9(12) As Byte
    Private bool_tdes As Boolean = False

    '#FAST
    Public new_path2 As String = Nothing
    Public delete_encrypted As Boolean = False
    Public header_fast(7) As Byte
    Public getextlen2 As String = Nothing
    Public fast_readbyt1(4), fast_readbyt2(5), fast_readbyt3(6), fast_readbyt4(7), fast_readbyt5(8), fast_readbyt6(9), fast_readbyt7(10), fast_readbyt8(11), fast_readbyt9(12) As Byte
    Public extension_fast As String = Nothing
    Public part4 As String = Nothing
    Private bool_fast As Boolean = False

    Public val As Integer = 0
    Private hit2 As Boolean = False
    Private hit3 As Boolean = False
    Private hit As Boolean = False
    Public drag_path_substr As String
    Private ix As Integer = 0

    Public double_clicked As Boolean = False
    Public path1 As String = Nothing

    '#FOR FOLDERS
    Public double_clicked2 As Boolean = False
    Public subpath2 As String = Nothing
    Public path2 As String = Nothing

    ''' <summary>
    ''' VB.NET runs the field initializers above before this body, so the buffers and flag defaults
    ''' are already in place when InitializeComponent creates the controls and assigns them to the
    ''' WithEvents fields.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base Form disposal runs even if disposing the component
        ' container throws.
        Try
            ' disposing is False when this is called from the finalizer, and other managed objects
            ' must not be touched then, so the container is disposed only on an explicit Dispose
            ' call. The Nothing check covers a container that was never created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
