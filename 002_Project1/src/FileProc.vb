Imports System.IO
Imports System.Windows.Forms.Cursor
Imports System.Windows.Forms.DialogResult
Imports System.Windows.Forms.Cursors
Imports System.Windows.Forms.Application
Imports System.Runtime.InteropServices
Imports System.runtime.CompilerServices
Imports System.Runtime.InteropServices.Marshal
Imports netDxf
Imports System.Net.Sockets


''' <summary>
''' Saves and loads drawings kept in an address-linked memory area. A drawing is a chain of groups,
''' each pointing to a chain of mim records, each pointing to a chain of elements, plus text strings
''' and, in MDT2 files, layer records and a layer table. Saving writes every record at a file offset
''' equal to its memory address shifted by one fixed base, so the stored links become file offsets.
''' Loading reverses that shift with a base at the drawing's next free address (Noa), either filling
''' an empty drawing or chaining the new records after an existing one. MLoadMain and MDT2LoadMain
''' only choose the file name; MLoadData and MDT2Load then do the reading. The save and load
''' routines share one file handle and many module-level cursors, so each run must go from its entry
''' point through its After step before another one starts.
''' </summary>
Module FileProc
#Region "ファイル処理"

    ''' <summary>
    ''' Control block with native-width IntPtr addresses, written as the first record of an MDT
    ''' file. It is bridged to the drawing's debug_m.Memorytable through BackupTmpMCB and
    ''' RestoreTmpMCB. On save, Som holds the combined byte size of this block and the Group header,
    ''' and every other address is rebased to match. Its first field is therefore the value
    ''' MLoadData and MLoadInit test to pick a layout.
    ''' </summary>
    Public Structure tagMCB
        Dim Som As IntPtr                       '< メモリの先頭を示す
        Dim Sof As IntPtr                       '< 基本構造体の先頭を示す
        Dim Soc As IntPtr                       '< 未定義構造体の先頭を示す
        Dim Noa As IntPtr
        Dim Bom As IntPtr
        Dim Boe As IntPtr
        Dim Boc As IntPtr
        Dim Gid As Short
        Public cID As Short
        Dim Sog As IntPtr
        Dim Bog As IntPtr
        Public MaterialNo As Short
        Public AtsusaNo As Short
        Public CondNo As Short

        Public MinRPress As Short
        Public MinRSpeed As Short
        Public MinRToolNo As Short
        Public MinRCutterId As Short

        Public PORCUT As Short

        Public fAllPen As Boolean
        Public AllPenPress As Short
        Public AllPenSpeed As Short

        Public StartPress As Short
        Public EndPosID As Short

        Public Deg1 As Single
        Public Deg2 As Single
        Public Deg3 As Single
        Public Deg4 As Single
        Public Deg5 As Single
        Public Deg6 As Single

        Public MinR As Single
        Public MinArc As Single

        Public EndOffsetX As Single
        Public EndOffsetY As Single
        Public Work As Boolean
        Public BreakCheck As Boolean
        Public BreakLength As Single
    End Structure

    ''' <summary>
    ''' Same control block with 32-bit Integer addresses, packed on 2-byte boundaries and with the
    ''' flag fields as Short. ConvertX86Project uses it only to read older files, and
    ''' RestoreMCBFromX86 widens each address into an IntPtr.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, pack:=2)> Public Structure tagMCB_x86
        Dim Som As Integer                       '< メモリの先頭を示す
        Dim Sof As Integer                       '< 基本構造体の先頭を示す
        Dim Soc As Integer                       '< 未定義構造体の先頭を示す
        Dim Noa As Integer
        Dim Bom As Integer
        Dim Boe As Integer
        Dim Boc As Integer
        Dim Gid As Short
        Public cID As Short
        Dim Sog As Integer
        Dim Bog As Integer
        Public MaterialNo As Short
        Public AtsusaNo As Short
        Public CondNo As Short

        Public MinRPress As Short
        Public MinRSpeed As Short
        Public MinRToolNo As Short
        Public MinRCutterId As Short

        Public PORCUT As Short

        Public fAllPen As Short
        Public AllPenPress As Short
        Public AllPenSpeed As Short

        Public StartPress As Short
        Public EndPosID As Short

        Public Deg1 As Single
        Public Deg2 As Single
        Public Deg3 As Single
        Public Deg4 As Single
        Public Deg5 As Single
        Public Deg6 As Single

        Public MinR As Single
        Public MinArc As Single

        Public EndOffsetX As Single
        Public EndOffsetY As Single
        Public Work As Short
        Public BreakCheck As Short
        Public BreakLength As Single

    End Structure

    ''' <summary>
    ''' Layout read when the leading field is 336. Addresses are still 32-bit, but packing is 4 and
    ''' the flags are Boolean, so it needs its own marshaled read before being copied field by field
    ''' into tagMCB_x86.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, Pack:=4)> Public Structure tagMCB_camlink2_x86
        Dim Som As Integer                       '< メモリの先頭を示す
        Dim Sof As Integer                       '< 基本構造体の先頭を示す
        Dim Soc As Integer                       '< 未定義構造体の先頭を示す
        Dim Noa As Integer
        Dim Bom As Integer
        Dim Boe As Integer
        Dim Boc As Integer
        Dim Gid As Short
        Public cID As Short
        Dim Sog As Integer
        Dim Bog As Integer
        Public MaterialNo As Short
        Public AtsusaNo As Short
        Public CondNo As Short

        Public MinRPress As Short
        Public MinRSpeed As Short
        Public MinRToolNo As Short
        Public MinRCutterId As Short

        Public PORCUT As Short

        Public fAllPen As Boolean
        Public AllPenPress As Short
        Public AllPenSpeed As Short

        Public StartPress As Short
        Public EndPosID As Short

        Public Deg1 As Single
        Public Deg2 As Single
        Public Deg3 As Single
        Public Deg4 As Single
        Public Deg5 As Single
        Public Deg6 As Single

        Public MinR As Single
        Public MinArc As Single

        Public EndOffsetX As Single
        Public EndOffsetY As Single
        Public Work As Boolean
        Public BreakCheck As Boolean
        Public BreakLength As Single

    End Structure

    Private Const MCBSize As Short = 114
    Private Const HeaderSize As Short = 300
    ''' <summary>
    ''' Moves the shared file pointer. Callers pass a zero pointer for the high part, so only 32-bit
    ''' positions are used and the return value is the new low 32-bit position.
    ''' </summary>
    Public Declare Function SetFilePointer Lib "kernel32" Alias "SetFilePointer" (ByVal hFile As IntPtr, ByVal lDistanceToMove As IntPtr, ByVal lpDistanceToMoveHigh As IntPtr, ByVal dwMoveMethod As Integer) As Integer
    ''' <summary>
    ''' Each ReadFile/WriteFile alias below binds its buffer ByRef to one structure type, so a call
    ''' moves that structure's marshaled bytes directly to or from the current file position.
    ''' Callers pass Marshal.SizeOf of the type, or a size taken from an MDT2 section table, as the
    ''' byte count. A zero return means the call failed, and the loaders and savers stop on it.
    ''' </summary>
    Public Declare Function ReadTempMCB Lib "kernel32" Alias "ReadFile" (ByVal hFile As IntPtr, ByRef lpBuffer As tagMCB, ByVal nNumberOfBytesToRead As Integer, ByRef lpNumberOfBytesRead As Integer, ByVal lpOverlapped As Integer) As Integer
    Public Declare Function ReadTempMCBx86 Lib "kernel32" Alias "ReadFile" (ByVal hFile As IntPtr, ByRef lpBuffer As tagMCB_x86, ByVal nNumberOfBytesToRead As Integer, ByRef lpNumberOfBytesRead As Integer, ByVal lpOverlapped As Integer) As Integer
    Public Declare Function ReadTempMCB Lib "kernel32" Alias "ReadFile" (ByVal hFile As IntPtr, ByRef lpBuffer As tagMCB_camlink2_x86, ByVal nNumberOfBytesToRead As Integer, ByRef lpNumberOfBytesRead As Integer, ByVal lpOverlapped As Integer) As Integer
    Public Declare Function ReadZumen Lib "kernel32" Alias "ReadFile" (ByVal hFile As IntPtr, ByRef lpBuffer As Group, ByVal nNumberOfBytesToRead As Integer, ByRef lpNumberOfBytesRead As Integer, ByVal lpOverlapped As Integer) As Integer
    Public Declare Function ReadZumen2 Lib "kernel32" Alias "ReadFile" (ByVal hFile As IntPtr, ByRef lpBuffer As TempGroup, ByVal nNumberOfBytesToRead As Integer, ByRef lpNumberOfBytesRead As Integer, ByVal lpOverlapped As Integer) As Integer
    Public Declare Function ReadZumenx86 Lib "kernel32" Alias "ReadFile" (ByVal hFile As IntPtr, ByRef lpBuffer As Group_x86, ByVal nNumberOfBytesToRead As Integer, ByRef lpNumberOfBytesRead As Integer, ByVal lpOverlapped As Integer) As Integer
    Public Declare Function ReadGroup Lib "kernel32" Alias "ReadFile" (ByVal hFile As IntPtr, ByRef lpBuffer As debug_m.M_GroupData, ByVal nNumberOfBytesToRead As Integer, ByRef lpNumberOfBytesRead As Integer, ByVal lpOverlapped As Integer) As Integer
    Public Declare Function ReadGroup Lib "kernel32" Alias "ReadFile" (ByVal hFile As IntPtr, ByRef lpBuffer As debug_m.M_GroupData_x86, ByVal nNumberOfBytesToRead As Integer, ByRef lpNumberOfBytesRead As Integer, ByVal lpOverlapped As Integer) As Integer
    Public Declare Function ReadMim Lib "kernel32" Alias "ReadFile" (ByVal hFile As IntPtr, ByRef lpBuffer As debug_m.M_MinData, ByVal nNumberOfBytesToRead As Integer, ByRef lpNumberOfBytesRead As Integer, ByVal lpOverlapped As Integer) As Integer
    Public Declare Function ReadMim Lib "kernel32" Alias "ReadFile" (ByVal hFile As IntPtr, ByRef lpBuffer As debug_m.M_MinData_x86, ByVal nNumberOfBytesToRead As Integer, ByRef lpNumberOfBytesRead As Integer, ByVal lpOverlapped As Integer) As Integer
    Public Declare Function ReadElement Lib "kernel32" Alias "ReadFile" (ByVal hFile As IntPtr, ByRef lpBuffer As DataElement, ByVal nNumberOfBytesToRead As Integer, ByRef lpNumberOfBytesRead As Integer, ByVal lpOverlapped As Integer) As Integer
    Public Declare Function ReadElement Lib "kernel32" Alias "ReadFile" (ByVal hFile As IntPtr, ByRef lpBuffer As debug_m.DataElement_x86, ByVal nNumberOfBytesToRead As Integer, ByRef lpNumberOfBytesRead As Integer, ByVal lpOverlapped As Integer) As Integer
    Public Declare Function WriteText Lib "kernel32" Alias "WriteFile" (ByVal hFile As IntPtr, ByVal lpBuffer As String, ByVal nNumberOfBytesToWrite As Integer, ByRef lpNumberOfBytesWritten As Integer, ByVal lpOverlapped As Integer) As Integer
    Public Declare Function ReadKoment Lib "kernel32" Alias "ReadFile" (ByVal hFile As IntPtr, ByRef lpBuffer As T_SaveTextData, ByVal nNumberOfBytesToWrite As Integer, ByRef lpNumberOfBytesWritten As Integer, ByVal lpOverlapped As Integer) As Integer
    Public Declare Function ReadKomentCount Lib "kernel32" Alias "ReadFile" (ByVal hFile As IntPtr, ByRef lpBuffer As Integer, ByVal nNumberOfBytesToWrite As Integer, ByRef lpNumberOfBytesWritten As Integer, ByVal lpOverlapped As Integer) As Integer
    Public Declare Function ReadText Lib "kernel32" Alias "ReadFile" (ByVal hFile As IntPtr, ByVal lpBuffer As String, ByVal nNumberOfBytesToWrite As Integer, ByRef lpNumberOfBytesWritten As Integer, ByVal lpOverlapped As Integer) As Integer
    Public Declare Function ReadBinary Lib "kernel32" Alias "ReadFile" (ByVal hFile As IntPtr, ByVal lpBuffer() As Byte, ByVal nNumberOfBytesToWrite As Integer, ByRef lpNumberOfBytesWritten As Integer, ByVal lpOverlapped As Integer) As Integer
    Public Declare Function WriteBinary Lib "kernel32" Alias "WriteFile" (ByVal hFile As IntPtr, ByVal lpBuffer() As Byte, ByVal nNumberOfBytesToWrite As Integer, ByRef lpNumberOfBytesWritten As Integer, ByVal lpOverlapped As Integer) As Integer
    Public Declare Function WriteTempMCB Lib "kernel32" Alias "WriteFile" (ByVal hFile As IntPtr, ByRef lpBuffer As tagMCB, ByVal nNumberOfBytesToWrite As Integer, ByRef lpNumberOfBytesWritten As Integer, ByVal lpOverlapped As Integer) As Integer
    Public Declare Function WriteZumen Lib "kernel32" Alias "WriteFile" (ByVal hFile As IntPtr, ByRef lpBuffer As Group, ByVal nNumberOfBytesToWrite As Integer, ByRef lpNumberOfBytesWritten As Integer, ByVal lpOverlapped As Integer) As Integer
    Public Declare Function WriteGroup Lib "kernel32" Alias "WriteFile" (ByVal hFile As IntPtr, ByRef lpBuffer As debug_m.M_GroupData, ByVal nNumberOfBytesToWrite As Integer, ByRef lpNumberOfBytesWritten As Integer, ByVal lpOverlapped As Integer) As Integer
    Public Declare Function WriteMim Lib "kernel32" Alias "WriteFile" (ByVal hFile As IntPtr, ByRef lpBuffer As debug_m.M_MinData, ByVal nNumberOfBytesToWrite As Integer, ByRef lpNumberOfBytesWritten As Integer, ByVal lpOverlapped As Integer) As Integer
    Public Declare Function WriteElement Lib "kernel32" Alias "WriteFile" (ByVal hFile As IntPtr, ByRef lpBuffer As DataElement, ByVal nNumberOfBytesToWrite As Integer, ByRef lpNumberOfBytesWritten As Integer, ByVal lpOverlapped As Integer) As Integer
    Public Declare Function WriteKoment Lib "kernel32" Alias "WriteFile" (ByVal hFile As IntPtr, ByRef lpBuffer As T_SaveTextData, ByVal nNumberOfBytesToWrite As Integer, ByRef lpNumberOfBytesWritten As Integer, ByVal lpOverlapped As Integer) As Integer
    Public Declare Function WriteKomentCount Lib "kernel32" Alias "WriteFile" (ByVal hFile As IntPtr, ByRef lpBuffer As Integer, ByVal nNumberOfBytesToWrite As Integer, ByRef lpNumberOfBytesWritten As Integer, ByVal lpOverlapped As Integer) As Integer
    Public Declare Function WriteLayer Lib "kernel32" Alias "WriteFile" (ByVal hFile As IntPtr, ByRef lpBuffer As debug_m.M_Layer, ByVal nNumberOfBytesToWrite As Integer, ByRef lpNumberOfBytesWritten As Integer, ByVal lpOverlapped As Integer) As Integer
    Public Declare Function WriteMDT2_mdt2DataHeader Lib "kernel32" Alias "WriteFile" (ByVal hFile As IntPtr, ByRef lpBuffer As MDT2_mdt2DataHeader, ByVal nNumberOfBytesToWrite As Integer, ByRef lpNumberOfBytesWritten As Integer, ByVal lpOverlapped As Integer) As Integer
    Public Declare Function WriteMDT2_figureDataHeader Lib "kernel32" Alias "WriteFile" (ByVal hFile As IntPtr, ByRef lpBuffer As MDT2_figureDataHeader, ByVal nNumberOfBytesToWrite As Integer, ByRef lpNumberOfBytesWritten As Integer, ByVal lpOverlapped As Integer) As Integer
    Public Declare Function WriteMDT2_TextDataHeader Lib "kernel32" Alias "WriteFile" (ByVal hFile As IntPtr, ByRef lpBuffer As MDT2_TextDataHeader, ByVal nNumberOfBytesToWrite As Integer, ByRef lpNumberOfBytesWritten As Integer, ByVal lpOverlapped As Integer) As Integer
    Public Declare Function WriteMDT2_TextData Lib "kernel32" Alias "WriteFile" (ByVal hFile As IntPtr, ByRef lpBuffer As MDT2_TextData, ByVal nNumberOfBytesToWrite As Integer, ByRef lpNumberOfBytesWritten As Integer, ByVal lpOverlapped As Integer) As Integer
    Public Declare Function WriteMDT2_LayerTableDataHeader Lib "kernel32" Alias "WriteFile" (ByVal hFile As IntPtr, ByRef lpBuffer As MDT2_LayerTableDataHeader, ByVal nNumberOfBytesToWrite As Integer, ByRef lpNumberOfBytesWritten As Integer, ByVal lpOverlapped As Integer) As Integer
    Public Declare Function WriteMDT2_LayerTableData Lib "kernel32" Alias "WriteFile" (ByVal hFile As IntPtr, ByRef lpBuffer As MDT2_LayerTableData, ByVal nNumberOfBytesToWrite As Integer, ByRef lpNumberOfBytesWritten As Integer, ByVal lpOverlapped As Integer) As Integer
    Public Declare Function ReadLayer Lib "kernel32" Alias "ReadFile" (ByVal hFile As IntPtr, ByRef lpBuffer As debug_m.M_Layer, ByVal nNumberOfBytesToRead As Integer, ByRef lpNumberOfBytesRead As Integer, ByVal lpOverlapped As Integer) As Integer
    Public Declare Function ReadMDT2_mdt2DataHeader Lib "kernel32" Alias "ReadFile" (ByVal hFile As IntPtr, ByRef lpBuffer As MDT2_mdt2DataHeader, ByVal nNumberOfBytesToRead As Integer, ByRef lpNumberOfBytesRead As Integer, ByVal lpOverlapped As Integer) As Integer
    Public Declare Function ReadMDT2_figureDataHeader Lib "kernel32" Alias "ReadFile" (ByVal hFile As IntPtr, ByRef lpBuffer As MDT2_figureDataHeader, ByVal nNumberOfBytesToRead As Integer, ByRef lpNumberOfBytesRead As Integer, ByVal lpOverlapped As Integer) As Integer
    Public Declare Function ReadMDT2_TextDataHeader Lib "kernel32" Alias "ReadFile" (ByVal hFile As IntPtr, ByRef lpBuffer As MDT2_TextDataHeader, ByVal nNumberOfBytesToRead As Integer, ByRef lpNumberOfBytesRead As Integer, ByVal lpOverlapped As Integer) As Integer
    Public Declare Function ReadMDT2_TextData Lib "kernel32" Alias "ReadFile" (ByVal hFile As IntPtr, ByRef lpBuffer As MDT2_TextData, ByVal nNumberOfBytesToRead As Integer, ByRef lpNumberOfBytesRead As Integer, ByVal lpOverlapped As Integer) As Integer
    Public Declare Function ReadMDT2_LayerTableDataHeader Lib "kernel32" Alias "ReadFile" (ByVal hFile As IntPtr, ByRef lpBuffer As MDT2_LayerTableDataHeader, ByVal nNumberOfBytesToRead As Integer, ByRef lpNumberOfBytesRead As Integer, ByVal lpOverlapped As Integer) As Integer
    Public Declare Function ReadMDT2_LayerTableData Lib "kernel32" Alias "ReadFile" (ByVal hFile As IntPtr, ByRef lpBuffer As MDT2_LayerTableData, ByVal nNumberOfBytesToRead As Integer, ByRef lpNumberOfBytesRead As Integer, ByVal lpOverlapped As Integer) As Integer

    Public Const FILE_BEGIN As Short = 0
    Public Const FILE_CURRENT As Short = 1
    Public Const FILE_END As Short = 2

    Public Const FILE_ATTRIBUTE_NORMAL As Integer = &H80
    Public Const FILE_FLAG_OVERLAPPED As Integer = &H40000000
    Public Const FILE_FLAG_RANDOM_ACCESS As Integer = &H10000000
    Public Const OPEN_ALWAYS As Short = 4
    Public Const OPEN_EXISTING As Short = 3
    Public Const CREATE_ALWAYS As Short = 2

    ''' <summary>
    ''' Single handle used by every MDT/MDT2 save and load routine. The entry point opens it, the
    ''' After step or error path closes it, and ConvertX86Project replaces it with a handle to the
    ''' temporary file.
    ''' </summary>
    Private fHandle As IntPtr
    Private GroupOrg As IntPtr
    Private MimPtr As IntPtr
    Private GroupPtr As IntPtr
    Private ElePtr As IntPtr
    Private MimAdr As IntPtr
    Private GroupAdr As IntPtr
    Private EleAdr As IntPtr
    Private NMim As Integer
    Private NGroup As Integer
    Private NEle As Integer
    Private CMim As Integer
    Private CEle As Integer
    Private Memorytemp As debug_m.Memorytable
    Private GroupTemp As debug_m.M_GroupData
    Private MimTemp As debug_m.M_MinData
    Private EleTemp As debug_m.DataElement
    Private FigTemp As M_main.Group
    Private FigOldTemp As M_main.TempGroup
    Private pElePtr As Integer
    Private NextPtr As Integer
    Private MGetPtr As Integer
    Private GGetPtr As Integer
    Private EGetPtr As Integer
    Private IGroup As Short
    Private NewGid As Short
    Private tempMAdr As IntPtr
    Private TempGAdr As IntPtr
    Private tempEAdr As IntPtr
    Private bytes As Integer
    ''' <summary>
    ''' Working control block. On save it is copied from Etmemory and rebased to file offsets. On
    ''' load it is filled from the file's tagMCB, stays file-relative while records are read, and is
    ''' rebased to memory addresses only in MLoadAfter.
    ''' </summary>
    Private MCBWork As debug_m.Memorytable
    Private NewMAdr As IntPtr
    Private NewGAdr As IntPtr
    Private NewEAdr As IntPtr
    Private tOverlap2 As PlotModule.OVERLAPPED
    Public ReadFlag As Boolean
    Private sLoadFilename As String
    Public InsertPointX As Single
    Public InsertPointY As Single
    Public MdtreadMode As Boolean
    ''' <summary>
    ''' Marshaling buffer between MCBWork and the file, since Memorytable is not the tagMCB layout
    ''' that ReadFile/WriteFile expect.
    ''' </summary>
    Private tmpMCB As tagMCB

    ''' <summary>
    ''' Per-text record written before each string in the MDT text block. MSaveElement fills width,
    ''' height and angle from the element's X2, Y2 and angle with CInt, which rounds to the nearest
    ''' integer.
    ''' </summary>
    Public Structure T_SaveTextData
        Dim Width As Integer
        Dim Height As Integer
        Dim angle As Integer
    End Structure

    ''' <summary>
    ''' Parallel lists built while elements are written. Entry n holds the metrics and string of the
    ''' n-th text element met, and that element's TextIndex is written to the file as n.
    ''' </summary>
    Private SaveTextData() As T_SaveTextData
    Private TextDataBuf As T_SaveTextData
    ''' <summary>
    ''' Converted copies of older files are written under this name in the application folder and
    ''' deleted when the load ends.
    ''' </summary>
    Private Const ConvertTempFilename As String = "temp.MDT"
    Private Textbuf() As String
    Private TextSize As Integer
    Private CurentTextbuf As String
    Private SaveTextcount As Integer
    Private LoadTextcount As Integer
    ''' <summary>
    ''' Relocation base of the current file. On MDT save it is Som minus the header size and is
    ''' subtracted from memory addresses; on MDT2 save it is added to them; on MDT2 load it is the
    ''' file offset where the record area begins.
    ''' </summary>
    Private StartMemory As IntPtr
    ''' <summary>
    ''' Memory base for loaded records: a file offset plus this value, less StartMemory for MDT2,
    ''' gives the memory address. This places the loaded record area starting at the drawing's Noa
    ''' as it was before loading.
    ''' </summary>
    Private SetStartMemory As IntPtr
    Private ReadMinPtr As IntPtr
    Private ReadElePtr As IntPtr
    Private MSetmemAds As IntPtr
    Private GSetmemAds As IntPtr
    Private EleSetmemAds As IntPtr
    ''' <summary>
    ''' True when the target drawing had no groups before loading. The loaded control block then
    ''' replaces the drawing's instead of being chained after existing records.
    ''' </summary>
    Private NewFigLoad As Boolean
    ''' <summary>
    ''' Set when MLoadGroup has linked the old tail group to a loaded one, telling MLoadAfter to
    ''' move Bog to the loaded tail.
    ''' </summary>
    Private GroupSet As Boolean
    ''' <summary>
    ''' False until the first loaded group has been linked after the existing tail; later groups
    ''' keep their own relocated back links.
    ''' </summary>
    Private FirstSet As Boolean
    Private FLpBeforeG As Integer
    ''' <summary>
    ''' Back link for the first mim merged into an existing group 0. MLoadGroupZero sets it and
    ''' MLoadMim uses it once.
    ''' </summary>
    Private FLpBeforeM As IntPtr
    ''' <summary>
    ''' Address of the first existing group whose uiGroupID is 0, or zero when there is none.
    ''' </summary>
    Private ZeroGroupAds As IntPtr
    ''' <summary>
    ''' Set when loaded data would not fit in free memory or would exceed the ID limits, so the
    ''' caller can show the out-of-memory message instead of the read-error message.
    ''' </summary>
    Private MemCheck As Boolean
    Private TextCountCheck As Boolean
    Private Loadtext As Integer

    ''' <summary>
    ''' Moves to an absolute offset, using move method 0 (from file start). Every record read or
    ''' write after a seek depends on this position.
    ''' </summary>
    Private Function FSeek(ByVal lpFilePointer As IntPtr) As Integer
        Dim i As Integer

        i = SetFilePointer(fHandle, lpFilePointer, IntPtr.Zero, 0)
        If i = &HFFFF Then
            MsgBox(My.Resources.str1133)
        End If

        Return i
    End Function

    ''' <summary>
    ''' Reads the current position by moving zero bytes from FILE_CURRENT. MDT2 save uses it to
    ''' record where each section starts before writing it.
    ''' </summary>
    Private Function getNowFilePtr() As IntPtr
        Dim ret As IntPtr
        Dim hi As IntPtr
        Dim err As Integer

        ret = 0
        hi = 0

        err = SetFilePointer(fHandle, New IntPtr(0), hi, FILE_CURRENT)

        If err = &HFFFF Then
            MsgBox(My.Resources.str1133)
        End If

        ret = New IntPtr(err)
        Return ret

    End Function

    ''' <summary>
    ''' Moves to the end of the file and returns that position, which is the file length for files
    ''' under 4 GB. MDT2 save uses it to append the next section after scattered record writes, and
    ''' as the stored checksum.
    ''' </summary>
    Private Function setFilePtrFileEnd() As IntPtr
        Dim ret As IntPtr
        Dim hi As IntPtr
        Dim err As Integer

        ret = 0
        hi = 0

        err = SetFilePointer(fHandle, New IntPtr(0), hi, FILE_END)

        If err = &HFFFF Then
            MsgBox(My.Resources.str1133)
        End If

        ret = New IntPtr(err)
        Return ret

    End Function

    ''' <summary>
    ''' The parameter shadows the module field of the same name, so the field keeps its value after
    ''' closing. The CloseHandle result is not acted on.
    ''' </summary>
    Public Sub fClose(ByVal fHandle As IntPtr)
        Dim i As Integer

        i = CloseHandle(fHandle)
        If i = 0 Then
        End If
    End Sub

    ''' <summary>
    ''' Shifts the bounds of the group just read (E_Groupdata) by InsertPointX/InsertPointY when
    ''' MdtreadMode is False, placing loaded data at the insertion point. For example, InsertPointX
    ''' 10 turns rectLeft 5 into 15. With MdtreadMode True the stored coordinates are kept.
    ''' </summary>
    Private Sub InsertDataChangeG()
        If MdtreadMode = False Then
            E_Groupdata.Bounds.rectLeft = E_Groupdata.Bounds.rectLeft + InsertPointX
            E_Groupdata.Bounds.Top = E_Groupdata.Bounds.Top + InsertPointY
            E_Groupdata.Bounds.rectRight = E_Groupdata.Bounds.rectRight + InsertPointX
            E_Groupdata.Bounds.Bottom = E_Groupdata.Bounds.Bottom + InsertPointY
        End If
    End Sub

    ''' <summary>
    ''' Same insertion-point shift for the mim just read into E_Mindata.
    ''' </summary>
    Private Sub InsertDataChangeM()
        If MdtreadMode = False Then
            E_Mindata.Bounds.rectLeft = E_Mindata.Bounds.rectLeft + InsertPointX
            E_Mindata.Bounds.Top = E_Mindata.Bounds.Top + InsertPointY
            E_Mindata.Bounds.rectRight = E_Mindata.Bounds.rectRight + InsertPointX
            E_Mindata.Bounds.Bottom = E_Mindata.Bounds.Bottom + InsertPointY
        End If
    End Sub

    ''' <summary>
    ''' Finishes an MDT load by rebasing MCBWork from file offsets to memory addresses and merging
    ''' it into Etmemory(Eizumenid). adsDec is recomputed exactly as MLoadInit computed
    ''' SetStartMemory, because Noa has not moved yet, so every stored offset X maps to X + adsDec,
    ''' where its record was placed. Example: header 500 bytes and Noa 20000 give adsDec 19500, and
    ''' a stored Noa of 3500 becomes 23000.
    ''' </summary>
    Private Sub MLoadAfter()
        Dim adsInc As Integer
        Dim adsDec As IntPtr
        Dim isVerOld As Boolean

        adsInc = Marshal.SizeOf(GetType(tagMCB)) + Marshal.SizeOf(GetType(Group))
        ' A leading value of 244 means the shorter TempGroup header was read, so the base is moved
        ' 46 bytes up to match MLoadInit.
        If MCBWork.Som.Equals(244) Then
            adsDec = Etmemory(Eizumenid).Noa.Decrement(adsInc).Increment(46)
            isVerOld = True
        Else
            adsDec = Etmemory(Eizumenid).Noa.Decrement(adsInc)
            isVerOld = False
        End If
        ' Empty drawing: every address of the file's block is rebased, and the whole block
        ' replaces the drawing's, so heads, tails and counts all come from the file.
        If NewFigLoad = True Then
            MCBWork.Som = MCBWork.Som.Increment(adsDec)
            MCBWork.Sof = MCBWork.Sof.Increment(adsDec)
            MCBWork.Soc = MCBWork.Soc.Increment(adsDec)
            MCBWork.Noa = MCBWork.Noa.Increment(adsDec)
            MCBWork.Bom = MCBWork.Bom.Increment(adsDec)
            MCBWork.Boe = MCBWork.Boe.Increment(adsDec)
            MCBWork.Boc = MCBWork.Boc.Increment(adsDec)
            MCBWork.Sog = MCBWork.Sog.Increment(adsDec)
            MCBWork.Bog = MCBWork.Bog.Increment(adsDec)
            Etmemory(Eizumenid) = MCBWork
            jele3(Eizumenid).First_Read = True
        Else
            Etmemory(Eizumenid).Noa = MCBWork.Noa.Increment(adsDec)
            Etmemory(Eizumenid).Boe = MCBWork.Boe.Increment(adsDec)
            Etmemory(Eizumenid).Boc = MCBWork.Boc.Increment(adsDec)
            If GroupSet = True Then
                Etmemory(Eizumenid).Bog = MCBWork.Bog.Increment(adsDec)
            End If
            Etmemory(Eizumenid).Gid = MCBWork.Gid + Etmemory(Eizumenid).Gid
            Etmemory(Eizumenid).cID = MCBWork.cID + Etmemory(Eizumenid).cID
            jele3(Eizumenid).First_Read = True
        End If


        ' When MdtreadMode is True the file's view settings replace jele3. The 244 layout is
        ' copied field by field from TempGroup and the others go through Group.Initialize.
        ' Otherwise only BottanSet is called and jele3 is not touched here.
        If MdtreadMode = True Then
            If isVerOld = True Then
                With jele3(Eizumenid)
                    .AutoGroup = FigOldTemp.AutoGroup
                    .AutoGroup2 = FigOldTemp.AutoGroup2
                    .Delete = FigOldTemp.Delete
                    .First_Read = FigOldTemp.First_Read
                    .G_SpanX = FigOldTemp.G_SpanX
                    .G_SpanY = FigOldTemp.G_SpanY
                    .Grid_Ctl = FigOldTemp.Grid_Ctl
                    .Grid_ONOFF = FigOldTemp.Grid_ONOFF
                    .High_GDP = FigOldTemp.High_GDP
                    .Inchi_Read = FigOldTemp.Inchi_Read
                    .Kitenx = FigOldTemp.Kitenx
                    .Kiteny = FigOldTemp.Kiteny
                    Dim i As Short = 0
                    For i = 0 To 6
                        .LayerData(i).View = FigOldTemp.LayerData(i).View
                        .LayerData(i).Cut = FigOldTemp.LayerData(i).Cut
                        .LayerData(i).Color = FigOldTemp.LayerData(i).Color
                        .LayerData(i).ReadColor = FigOldTemp.LayerData(i).ReadColor
                    Next
                    .NowRitu = FigOldTemp.NowRitu
                    .ritu = FigOldTemp.ritu
                    .WK_Flag = FigOldTemp.WK_Flag
                    .WK_HL = FigOldTemp.WK_HL
                    .WK_VR = FigOldTemp.WK_VR
                End With
            Else
                jele3(Eizumenid).Initialize(FigTemp)
            End If
            jele3(Eizumenid).First_Read = True
        Else
            Call BottanSet()
        End If
        ' Closing the file and clearing the one-shot flags and set addresses prepares the shared
        ' state for the next load. MaterialNo, AtsusaNo and CondNo are taken from the file in both
        ' modes.
        fClose(fHandle)
        LoadTextcount = 0
        NewFigLoad = False
        GroupSet = False
        FirstSet = False
        GSetmemAds = IntPtr.Zero
        MSetmemAds = IntPtr.Zero
        EleSetmemAds = IntPtr.Zero
        Etmemory(Eizumenid).MaterialNo = MCBWork.MaterialNo
        Etmemory(Eizumenid).AtsusaNo = MCBWork.AtsusaNo
        Etmemory(Eizumenid).CondNo = MCBWork.CondNo

    End Sub

    'アンドゥ用ファイルの初期化と、新拡張子のレイヤデータをアンドゥ用に用意
    Private Function MLoadInit() As Boolean
        ' Prepares an MDT load. It runs GerBage/GerBageAfter and UndoSet(2), reads the control
        ' block and Group header, checks the save marker, and fixes SetStartMemory so that file
        ' offsets map onto the free area from Noa. It returns False with MemCheck False when a
        ' read fails, the marker is missing or the end falls outside memory, and with MemCheck
        ' True when the data would not fit.
        Dim Save_Memory, Save_Memory2 As IntPtr
        Dim i As Short
        Dim j As Short
        Dim nextAds As IntPtr
        Dim gAds As IntPtr
        Dim mAds As IntPtr
        Dim gCheck As Boolean

        ZeroGroupAds = IntPtr.Zero
        MLoadInit = False
        ' GerBage/GerBageAfter run only when groups exist, so Noa and Bom are read after whatever
        ' they change, before the fit test below.
        If Etmemory(Eizumenid).Sog.Equals(IntPtr.Zero) = False Then
            Save_Memory = Etmemory(Eizumenid).Som
            Call GerBage()
            Call GerBageAfter(Save_Memory)
        End If
        ' UndoSet(2) is called before any loaded record is written into memory. The layer undo
        ' flag is cleared because MDT files carry no layer table.
        UndoLayerFlag = False
        j = 2
        Call UndoSet(j)
        NewGAdr = Etmemory(Eizumenid).Noa
        TempGAdr = Etmemory(Eizumenid).Bog

        ' Read with the native tagMCB size. For a converted file fHandle points at the temporary
        ' file, which ConvertX86Project wrote in this same layout.
        If ReadTempMCB(fHandle, tmpMCB, Marshal.SizeOf(GetType(tagMCB)), bytes, 0) = 0 Then
            Exit Function
        End If
        Call RestoreTmpMCB()

        Dim delete As Short
        ' The same leading-value test as in MLoadAfter chooses between the TempGroup and Group
        ' header layouts. Both carry the Delete field used as the marker.
        If MCBWork.Som.Equals(244) Then
            If ReadZumen2(fHandle, FigOldTemp, Marshal.SizeOf(GetType(TempGroup)), bytes, 0) = 0 Then
                Exit Function
            End If
            delete = FigOldTemp.Delete
        Else
            If ReadZumen(fHandle, FigTemp, Marshal.SizeOf(GetType(Group)), bytes, 0) = 0 Then
                Exit Function
            End If
            delete = FigTemp.Delete
        End If

        ' &HD3 is the value MSaveHeader puts in Delete only while writing the header, so a file
        ' not written through that path fails here. The marker is cleared again before the header
        ' is applied to jele3.
        If delete = &HD3 Then
            If MCBWork.Som.Equals(244) Then
                FigOldTemp.Delete = 0
            Else
                FigTemp.Delete = 0
            End If
            NGroup = MCBWork.Gid
            GroupPtr = MCBWork.Sog
            MimPtr = MCBWork.Soc
            ElePtr = MCBWork.Sof
            ' Fit test: the loaded area spans the file's Noa − Som bytes, and placed at the
            ' current Noa it must not pass Bom. Example: file Som 500 and Noa 3500, memory Noa
            ' 20000 and Bom 22000 give 23000 > 22000, so MemCheck is set.
            If Etmemory(Eizumenid).Noa.Increment(MCBWork.Noa.Decrement(MCBWork.Som)).CompareTo(Etmemory(Eizumenid).Bom) > 0 Then
                MemCheck = True
                Exit Function
            End If

            ' Stored offset H, the header size, must land at the current Noa, so the base is Noa −
            ' H. For the 244 layout H is taken as 46 bytes smaller.
            If MCBWork.Som.Equals(244) Then
                SetStartMemory = Etmemory(Eizumenid).Noa.Decrement(Marshal.SizeOf(GetType(tagMCB)) + Marshal.SizeOf(GetType(Group)) - 46)
            Else
                SetStartMemory = Etmemory(Eizumenid).Noa.Decrement(Marshal.SizeOf(GetType(tagMCB)) + Marshal.SizeOf(GetType(Group)))
            End If
            ' The relocated end of the loaded data must lie between Noa and Bom. Size 0 tests only
            ' that point.
            If IsLoadAddressInRange(MCBWork.Noa.Increment(SetStartMemory), 0) = False Then
                Exit Function
            End If
            ' Looks for an existing group 0 so that MLoadGroupZero can append loaded group-0 mims
            ' to it instead of creating a second group 0. ZeroGroupAds stays zero when there is
            ' none.
            gAds = Etmemory(Eizumenid).Sog
            While IntPtr.Equals(gAds, IntPtr.Zero) = False
                Call GetGroup2(E_Groupdata, gAds)
                With E_Groupdata
                    If .uiGroupID = 0 Then
                        ZeroGroupAds = gAds
                        Exit While
                    End If
                    gAds = .Lpafter
                End With
            End While
            MLoadInit = True
        Else
            ' Without the marker the function returns False, and MLoadData shows the read-error
            ' message.
            FigTemp.Delete = 0
        End If

    End Function

    ''' <summary>
    ''' Renumbers a text element's TextIndex from the file's numbering to the DxfText slot
    ''' MLoadKoment will give its string, which starts at the current TextCount. If the first text
    ''' met has a nonzero index, that index is kept in Loadtext and subtracted from later ones.
    ''' Example: TextCount 5 and file indexes 0, 1, 2 met in that order become 5, 6, 7.
    ''' </summary>
    Private Sub MLoadKomentCountChang()
        If DXF_m.Databuff1.uiType = 7 Then
            If DXF_m.Databuff1.TextIndex = 0 Then
                TextCountCheck = True
                DXF_m.Databuff1.TextIndex = Databuff1.TextIndex + M_main.TextCount - Loadtext
            Else
                If TextCountCheck = False Then
                    Loadtext = DXF_m.Databuff1.TextIndex
                    TextCountCheck = True
                End If
                DXF_m.Databuff1.TextIndex = Databuff1.TextIndex - Loadtext + M_main.TextCount
            End If
        End If

    End Sub

    ''' <summary>
    ''' Writes the text block at the offset in MCBWork.Noa, right after the record area. The block
    ''' is a 4-byte count, then for each text its T_SaveTextData, a 4-byte byte count and one 2-byte
    ''' slot per character encoded with code page 932. MLoadKoment reads this exact sequence, so the
    ''' field order must stay in step with it.
    ''' </summary>
    Private Sub MSaveKoment()

        Call FSeek(MCBWork.Noa)


        WriteKomentCount(fHandle, SaveTextcount, Len(SaveTextcount), bytes, 0)

        Dim i As Integer
        Dim j As Integer
        Dim textByteCount As Integer

        For i = 0 To (SaveTextcount - 1)
            ' The stored length counts 2 bytes per character whatever the encoding produces,
            ' matching the fixed 2-byte slots written below.
            textByteCount = Textbuf(i).Length * 2

            If WriteKoment(fHandle, SaveTextData(i), Marshal.SizeOf(GetType(T_SaveTextData)), bytes, 0) = 0 Then
                Exit Sub
            End If
            WriteKomentCount(fHandle, textByteCount, Len(textByteCount), bytes, 0)
            For j = 0 To ((textByteCount / 2) - 1)
                Dim strText As String = LSet(Mid(Textbuf(i), j + 1, 1), 1)
                Dim strBytes() As Byte = Text.Encoding.GetEncoding(932).GetBytes(strText)
                WriteBinary(fHandle, Text.Encoding.GetEncoding(932).GetBytes(strText), 2, bytes, 0)
            Next
        Next

    End Sub

    ''' <summary>
    ''' Reads the text block written by MSaveKoment and appends each string, with its width, height
    ''' and angle, to M_main.DxfText from index TextCount, raising TextCount for each. MCBWork.Noa
    ''' is still file-relative here because MLoadAfter rebases it only afterwards. The block is read
    ''' after all elements, so the indexes set by MLoadKomentCountChang point at the slots filled
    ''' here.
    ''' </summary>
    Private Sub MLoadKoment()

        Dim loopCount As Integer
        Dim memoryCount As Integer
        Dim strText As String
        Dim chengeText As String = ""
        Dim keepText As String = ""
        Dim readBuf(1) As Byte

        Call FSeek(MCBWork.Noa)


        ReadKomentCount(fHandle, LoadTextcount, Len(SaveTextcount), bytes, 0)
        For loopCount = 0 To LoadTextcount - 1
            If ReadKoment(fHandle, TextDataBuf, Marshal.SizeOf(GetType(T_SaveTextData)), bytes, 0) = 0 Then
                Exit Sub
            End If

            ReadKomentCount(fHandle, TextSize, Len(TextSize), bytes, 0)
            For memoryCount = 1 To TextSize / 2
                ReadBinary(fHandle, readBuf, 2, bytes, 0)
                ' Each 2-byte slot is decoded on its own, and null characters produced by the
                ' decode are removed before the character is appended.
                chengeText = Text.Encoding.GetEncoding(932).GetString(readBuf).Replace(vbNullChar, "")
                keepText &= chengeText
            Next
            ReDim Preserve M_main.DxfText(M_main.TextCount)

            M_main.DxfText(M_main.TextCount).McamText = keepText
            keepText = ""
            chengeText = ""
            With M_main.DxfText(M_main.TextCount)
                .Width = TextDataBuf.Width
                .Height = TextDataBuf.Height
                .angle = TextDataBuf.angle
            End With
            M_main.TextCount += 1

        Next

    End Sub

    ''' <summary>
    ''' Entry point for saving as MDT. The save dialog appears when the drawing has no MDT file name
    ''' or UpdateFlag is False, and the chosen folder is kept in INIFileData. The file is then
    ''' created, replacing any existing one, and MSaveInit, MSaveHeader, MSaveData and MSaveAfter
    ''' run in that order, since each step uses addresses and counters set by the one before.
    ''' Returns False on cancel, on failure, or when there are no mim records.
    ''' </summary>
    Public Function MSaveMain(ByRef UpdateFlag As Boolean) As Boolean
        On Error GoTo ErrorHandler

        Dim NowTime As Single
        Dim SaveCursor As Cursor
        Dim MainDialogBoxBadge As Boolean
        Dim retDlgRes As DialogResult
        Dim fName As String

        MSaveMain = False

        SaveCursor = EDrawObj.Cursor

        ' A drawing whose mim chain head (Soc) is zero is not saved.
        If Etmemory(Eizumenid).Soc.Equals(IntPtr.Zero) = True Then
            Exit Function
        End If

        If EDrawObj.EsMfilename = "" Or UpdateFlag = False Then
            If INIFileData.Other.MDTPath = "" Then
                MDIForm1.ComD1Save.InitialDirectory = My.Application.Info.DirectoryPath
            Else
                MDIForm1.ComD1Save.InitialDirectory = INIFileData.Other.MDTPath
            End If
            MDIForm1.ComD1Save.Title = My.Resources.str1134
            MDIForm1.ComD1Save.Filter = "CAMLINK (*.MDT)|*.MDT"
            MDIForm1.ComD1Save.FileName = ""
            MDIForm1.ComD1Save.DefaultExt = "MDT"
            MDIForm1.ComD1Save.OverwritePrompt = True

            retDlgRes = MDIForm1.ComD1Save.ShowDialog
            ' A cancelled dialog goes to ErrorHandler, where retDlgRes being Cancel suppresses the
            ' message and the close.
            If OK <> retDlgRes Then
                GoTo ErrorHandler
            End If

            ' Stores the folder part of the chosen path, everything before the last separator, as
            ' the next default directory.
            INIFileData.Other.MDTPath = Left(MDIForm1.ComD1Save.FileName, InStrRev(MDIForm1.ComD1Save.FileName, IO.Path.DirectorySeparatorChar) - 1)
            UNewfig(Eizumenid).EsMfilename = MDIForm1.ComD1Save.FileName
            EDrawObj.Text = UNewfig(Eizumenid).EsMfilename
        End If

        EDrawObj.FormSaveCheck = False

        fName = UNewfig(Eizumenid).EsMfilename
        fHandle = CreateFile(fName, FILE_FLAG_OVERLAPPED, 0, 0, CREATE_ALWAYS, FILE_ATTRIBUTE_NORMAL, 0)

        If fHandle.ToInt64.Equals(INVALID_HANDLE_VALUE) = True Then
            MsgBox(My.Resources.str1135)
            ChDrive(My.Application.Info.DirectoryPath)
            ChDir(My.Application.Info.DirectoryPath)
            Exit Function
        End If
        EDrawObj.Cursor = Cursors.WaitCursor
        SaveLoad.Show()
        SaveLoad.Refresh()
        MainDialogBoxBadge = True

        ' Busy-waits about one second with the progress form shown. The loop does not process
        ' window messages.
        NowTime = DateAndTime.Timer
        While (DateAndTime.Timer - NowTime <= 1)
        End While

        Call MSaveInit()
        Call MSaveHeader()

        ' On a write failure the partly written file is closed and left on disk.
        If MSaveData() = False Then
            fClose(fHandle)
            EDrawObj.Cursor = SaveCursor
            ChDrive(My.Application.Info.DirectoryPath)
            ChDir(My.Application.Info.DirectoryPath)
            SaveLoad.Close()
            Exit Function
        End If

        Call MSaveAfter()

        MSaveMain = True

        EDrawObj.Cursor = SaveCursor
        ChDrive(My.Application.Info.DirectoryPath)
        ChDir(My.Application.Info.DirectoryPath)
        SaveLoad.Close()
        Exit Function

' Reached on cancel or on a runtime error. The handle is closed only when the dialog was not
' cancelled, and the progress form only when it was shown.
ErrorHandler:
        If retDlgRes <> DialogResult.Cancel Then
            MsgBox(Err.Description, MsgBoxStyle.Critical, My.Resources.str1136)
            fClose(fHandle)
        End If

        EDrawObj.Cursor = SaveCursor
        MDIForm1.toolStripStatusLabel2.Text = ""
        ChDrive(My.Application.Info.DirectoryPath)
        ChDir(My.Application.Info.DirectoryPath)

        If MainDialogBoxBadge = True Then
            SaveLoad.Close()
        End If

    End Function

    ''' <summary>
    ''' GerBage/GerBageAfter run before the chain heads are read, so every address used by the save,
    ''' and the Som taken as the base, come from the layout they leave.
    ''' </summary>
    Private Sub MSaveInit()
        Dim Save_Memory As IntPtr

        Save_Memory = Etmemory(Eizumenid).Som
        Call GerBage()
        Call GerBageAfter(Save_Memory)
        GroupAdr = Etmemory(Eizumenid).Sog
        MimAdr = Etmemory(Eizumenid).Soc
        EleAdr = Etmemory(Eizumenid).Sof
        NGroup = 0
        NMim = 0
        NEle = 0
        GroupPtr = IntPtr.Zero
        GroupOrg = GroupPtr

        StartMemory = Etmemory(Eizumenid).Som

    End Sub

    ''' <summary>
    ''' Writes the file header: the control block with every address rebased so that memory Som maps
    ''' to the first byte after the header, then the jele3 Group settings. StartMemory becomes Som −
    ''' header size, and MSaveData writes each record at its address minus StartMemory. Example: Som
    ''' 10000 and a 500-byte header give StartMemory 9500, so a group at 10120 is written at offset
    ''' 620 and Sog is stored as 620.
    ''' </summary>
    Private Function MSaveHeader() As Boolean
        MSaveHeader = False
        Dim adsDec As Integer

        adsDec = Marshal.SizeOf(GetType(tagMCB)) + Marshal.SizeOf(GetType(Group))
        StartMemory = StartMemory.Decrement(adsDec)

        MCBWork = Etmemory(Eizumenid)

        MCBWork.Som = New IntPtr(adsDec)
        MCBWork.Sof = MCBWork.Sof.Decrement(Etmemory(Eizumenid).Som).Increment(adsDec)
        MCBWork.Soc = MCBWork.Soc.Decrement(Etmemory(Eizumenid).Som).Increment(adsDec)
        MCBWork.Noa = MCBWork.Noa.Decrement(Etmemory(Eizumenid).Som).Increment(adsDec)
        MCBWork.Bom = MCBWork.Bom.Decrement(Etmemory(Eizumenid).Som).Increment(adsDec)
        MCBWork.Boe = MCBWork.Boe.Decrement(Etmemory(Eizumenid).Som).Increment(adsDec)
        MCBWork.Boc = MCBWork.Boc.Decrement(Etmemory(Eizumenid).Som).Increment(adsDec)
        MCBWork.Sog = MCBWork.Sog.Decrement(Etmemory(Eizumenid).Som).Increment(adsDec)
        MCBWork.Bog = MCBWork.Bog.Decrement(Etmemory(Eizumenid).Som).Increment(adsDec)
        ' BackupTmpMCB moves only the address, count, MaterialNo, AtsusaNo and CondNo fields into
        ' tmpMCB. The other tagMCB fields are written as tmpMCB last held them.
        BackupTmpMCB()
        If WriteTempMCB(fHandle, tmpMCB, Marshal.SizeOf(GetType(tagMCB)), bytes, 0) = 0 Then
            Exit Function
        End If

        With jele3(Eizumenid)
            ' The marker is set only for this write and cleared right after, so the in-memory
            ' settings keep Delete at 0; MLoadInit refuses files without the marker.
            .Delete = &HD3
            If WriteZumen(fHandle, jele3(Eizumenid), Marshal.SizeOf(GetType(Group)), bytes, 0) = 0 Then
                GoTo ErrorHandler
            End If
            .Delete = 0
        End With
        MSaveHeader = True
ErrorHandler:

    End Function
    ''' <summary>
    ''' Walks the group chain from Sog and writes every group, its mim chain and each mim's elements
    ''' at address − StartMemory, with non-null links rebased the same way. The file therefore
    ''' mirrors the memory layout, gaps included. A group whose mim chain starts at an address
    ''' already written gets CMim 0, so a chain shared by several groups is written once. The text
    ''' block is written last, after the records.
    ''' </summary>
    Private Function MSaveData() As Boolean
        Dim HpgGp() As IntPtr
        ' Collects the mim-chain start of every group already written; slot 0 is never compared.
        ReDim Preserve HpgGp(0)
        Dim i As Integer
        Dim j As Integer
        Dim k As Short
        Dim HMinAdr As IntPtr
        Dim GMinAdr As IntPtr
        Dim HpreG As IntPtr

        MSaveData = False
        HpreG = GroupAdr

        While GroupAdr.Equals(IntPtr.Zero) = False
            Call GetGroup2(E_Groupdata, GroupAdr)
            HpreG = E_Groupdata.Lpafter
            GMinAdr = E_Groupdata.Lpstart
            CMim = E_Groupdata.uiCount

            For k = 1 To UBound(HpgGp)
                If IntPtr.Equals(HpgGp(k), GMinAdr) Then
                    CMim = 0
                    Exit For
                End If
            Next

            If Not CMim = 0 Then
                ReDim Preserve HpgGp(UBound(HpgGp) + 1)
                HpgGp(UBound(HpgGp)) = GMinAdr
            End If

            If E_Groupdata.Lpafter.Equals(IntPtr.Zero) = False Then
                E_Groupdata.Lpafter = E_Groupdata.Lpafter.Decrement(StartMemory)
            End If

            If E_Groupdata.LpBefore.Equals(IntPtr.Zero) = False Then
                E_Groupdata.LpBefore = E_Groupdata.LpBefore.Decrement(StartMemory)
            End If
            ' Lpstart is rebased even when zero, unlike the two neighbour links.
            E_Groupdata.Lpstart = E_Groupdata.Lpstart.Decrement(StartMemory)

            Call FSeek(GroupAdr.Decrement(StartMemory))

            If WriteGroup(fHandle, E_Groupdata, Marshal.SizeOf(GetType(M_GroupData)), bytes, 0) = 0 Then
                Exit Function
            End If

            GroupAdr = HpreG

            HMinAdr = GMinAdr
            For i = 1 To CMim
                Call GetMim2(E_Mindata, GMinAdr)
                HMinAdr = E_Mindata.Lpafter
                EleAdr = E_Mindata.Lpstart
                CEle = E_Mindata.uiCount

                ' A mim with Reserve(0) equal to 1 is not written and neither are its elements;
                ' GMinAdr still moves on so the walk continues.
                If E_Mindata.Reserve(0) = 1 Then
                    GMinAdr = HMinAdr
                    GoTo NextConts
                End If

                If E_Mindata.Lpafter.Equals(IntPtr.Zero) = False Then
                    E_Mindata.Lpafter = E_Mindata.Lpafter.Decrement(StartMemory)
                End If

                If E_Mindata.LpBefore.Equals(IntPtr.Zero) = False Then
                    E_Mindata.LpBefore = E_Mindata.LpBefore.Decrement(StartMemory)
                End If

                E_Mindata.Lpstart = E_Mindata.Lpstart.Decrement(StartMemory)
                Call FSeek(GMinAdr.Decrement(StartMemory))

                If WriteMim(fHandle, E_Mindata, Marshal.SizeOf(GetType(M_MinData)), bytes, 0) = 0 Then
                    Exit Function
                End If
                GMinAdr = HMinAdr

                ' MSaveElement advances EleAdr itself, so the element chain is followed purely
                ' through repeated calls.
                For j = 1 To CEle
                    Call MSaveElement()
                Next
NextConts:
            Next
        End While


        Call MSaveKoment()

        MSaveData = True

    End Function

    ''' <summary>
    ''' Counts every group, plus the mims of groups whose OfsetX and OfsetY are both 0, and converts
    ''' the counts into byte sizes in GroupPtr and MimPtr. Returns False when the drawing has no
    ''' groups. NGroup and NMim are added to, so they must be zeroed beforehand, as MSaveInit does.
    ''' </summary>
    Private Function MSaveValueSeek() As Boolean

        MSaveValueSeek = False

        If Etmemory(Eizumenid).Sog.Equals(IntPtr.Zero) = True Then
            Exit Function
        End If

        Call GetGroup2(E_Groupdata, Etmemory(Eizumenid).Sog)

        While True
            NGroup += 1
            If E_Groupdata.OfsetX = 0 And E_Groupdata.OfsetY = 0 Then
                NMim += E_Groupdata.uiCount
            End If
            If E_Groupdata.Lpafter.Equals(IntPtr.Zero) = True Then
                Exit While
            End If

            Call GetGroup2(E_Groupdata, E_Groupdata.Lpafter)
        End While

        MimPtr = New IntPtr(NMim * Marshal.SizeOf(GetType(M_MinData)))
        GroupPtr = New IntPtr(NGroup * Marshal.SizeOf(GetType(M_GroupData)))
        MSaveValueSeek = True

    End Function

    ''' <summary>
    ''' Reads the element at EleAdr into the shared DXF_m.Databuff1, rebases its links, writes it at
    ''' EleAdr − StartMemory and moves EleAdr to the next element. A text element (uiType 7) has its
    ''' string and metrics appended to Textbuf/SaveTextData, and the TextIndex written becomes its
    ''' position in that list. File indexes are therefore 0, 1, 2… in save order, while the memory
    ''' record is not rewritten here.
    ''' </summary>
    Private Function MSaveElement() As Boolean

        MSaveElement = False

        Call GetEle2(DXF_m.Databuff1, EleAdr)
        Dim HEleAdr As IntPtr
        HEleAdr = DXF_m.Databuff1.Lpafter


        If DXF_m.Databuff1.Lpafter.Equals(IntPtr.Zero) = False Then
            DXF_m.Databuff1.Lpafter = DXF_m.Databuff1.Lpafter.Decrement(StartMemory)
        End If
        If DXF_m.Databuff1.LpBefore.Equals(IntPtr.Zero) = False Then
            DXF_m.Databuff1.LpBefore = DXF_m.Databuff1.LpBefore.Decrement(StartMemory)
        End If

        Call FSeek(EleAdr.Decrement(StartMemory))

        If DXF_m.Databuff1.uiType = 7 Then
            ReDim Preserve SaveTextData(SaveTextcount)
            ReDim Preserve Textbuf(SaveTextcount)

            SaveTextData(SaveTextcount).Width = CInt(DXF_m.Databuff1.X2)
            SaveTextData(SaveTextcount).Height = CInt(DXF_m.Databuff1.Y2)
            SaveTextData(SaveTextcount).angle = CInt(DXF_m.Databuff1.angle)
            Textbuf(SaveTextcount) = DxfText(DXF_m.Databuff1.TextIndex).McamText
            DXF_m.Databuff1.TextIndex = SaveTextcount
            SaveTextcount += 1
        End If

        Call FSeek(EleAdr.Decrement(StartMemory))
        If WriteElement(fHandle, DXF_m.Databuff1, Marshal.SizeOf(GetType(DataElement)), bytes, 0) = 0 Then
            Exit Function
        End If

        EleAdr = HEleAdr

        MSaveElement = True

    End Function
    ''' <summary>
    ''' Used by both MDT and MDT2 saves. Closes the file, empties the text lists so the next save
    ''' numbers texts from 0 again, and writes Reserve(0) = 0 back to every group in memory.
    ''' </summary>
    Private Sub MSaveAfter()
        Dim ads As IntPtr

        fClose(fHandle)
        ReDim SaveTextData(0)
        ReDim Textbuf(0)
        ads = Etmemory(Eizumenid).Sog
        SaveTextcount = 0
        NGroup = 0

        While IntPtr.Equals(ads, IntPtr.Zero) = False
            Call GetGroup2(E_Groupdata, ads)
            E_Groupdata.Reserve(0) = 0
            Call SetGroup(ads, E_Groupdata, Marshal.SizeOf(GetType(debug_m.M_GroupData)))
            ads = E_Groupdata.Lpafter
        End While

    End Sub

    ''' <summary>
    ''' Splits a chunk of plot text at its last ';'. Everything after it goes back through Nokori to
    ''' be put in front of the next chunk. The part up to and including it is returned with every
    ''' character outside ASCII 33–126 removed, spaces and line breaks included. Example: "PU;PD10,
    ''' 20;PA" returns "PU;PD10,20;" with Nokori "PA". With no ';' the result is empty and the whole
    ''' buffer is carried over.
    ''' </summary>
    Private Function BufToStr(ByRef Buf As String, ByRef Nokori As String) As String

        Dim i, Len1, Ret, StartPos As Short
        Dim Work As String

        BufToStr = ""
        Len1 = Len(Buf)
        StartPos = InStrRev(Buf, ";")

        Nokori = Right(Buf, Len1 - StartPos)

        For i = 1 To StartPos
            Work = Mid(Buf, i, 1)
            Ret = Asc(Work)
            If Ret > 32 And Ret < 127 Then
                BufToStr = BufToStr & Work
            End If
        Next i
        Exit Function
    End Function

    ''' <summary>
    ''' Sends a chosen plot file to the port opened by PortConfig. The file is read in 200-character
    ''' chunks; each chunk is joined to the carry-over from the previous one and cut at its last ';'
    ''' by BufToStr, and the complete commands go to PlotCtrl. Text after the final ';' of the file
    ''' stays in Nokori1 and is not sent. DoEvents between chunks lets EfPlotCancel be set to stop
    ''' early.
    ''' </summary>
    Public Sub OutputPLTFile()
        On Error GoTo ErrorHandler
        Dim fname As String
        Dim LineData1, Nokori1, message As String
        Dim Databuf1(1000) As String
        Dim BufLen As Short
        Dim retDlgRes As DialogResult
        Dim allNum, nowNum As Integer
        Dim maxRate As Integer

        With MDIForm1.ComD1Open
            .Title = My.Resources.str1137
            .Filter = "PLOT File(*.PLT)|*.PLT"
            .FileName = ""
            .CheckFileExists = True
            .ShowReadOnly = False
        End With

        retDlgRes = MDIForm1.ComD1Open.ShowDialog
        If OK <> retDlgRes Then
            GoTo ErrorHandler
        End If
        fname = MDIForm1.ComD1Open.FileName

        EobjSetProp.SendProcess = ""
        Sending.Show()


        EfPlotCancel = False

        Dim sLen As Integer

        sLen = FileLen(fname)
        ' Estimated chunk count: length / 200 + 0.5, rounded when stored in an Integer (halves go
        ' to the even number). Example: 1000 bytes gives 5.5, which becomes 6; 900 bytes gives
        ' 5.0, which becomes 5.
        allNum = sLen / 200 + 0.5
        Dim FileNum As Short
        FileNum = FreeFile()

        FileOpen(FileNum, fname, OpenMode.Binary)

        If PortConfig() = False Then
            PortClose()
            FileClose(FileNum)
            Sending.Close()
            Sending = Nothing
            Exit Sub
        End If
        On Error GoTo ErrorHandler
        Nokori1 = ""
        nowNum = 0
        ' Each pass sends only complete commands, so a command split across two 200-character
        ' reads is sent whole on the next pass.
        While EOF(FileNum) = 0
            LineData1 = ""
            LineData1 = InputString(FileNum, 200)
            Databuf1(0) = Nokori1 & LineData1
            Dim BufStr As String
            BufStr = BufToStr(Databuf1(0), Nokori1)
            EfFile = False
            Call PlotCtrl(BufStr)
            nowNum += 1
            ' Clamping keeps the gauge at or below 100 when more chunks are read than estimated.
            If nowNum > allNum Then nowNum = allNum
            Sending.Gauge1.Value = Int(nowNum / allNum * 100)
            Sending.Label2.Text = Sending.Gauge1.Value & "%"
            DoEvents()
            If EfPlotCancel = True Then
                Exit While
            End If
        End While
        FileClose(FileNum)
        PortClose()
        Sending.Close()
        Sending = Nothing
        Exit Sub
ErrorHandler:
        ChDrive(My.Application.Info.DirectoryPath)
        ChDir(My.Application.Info.DirectoryPath)

    End Sub

#End Region
    ''' <summary>
    ''' Only chooses the MDT file to load. The open dialog appears when File is empty; otherwise
    ''' File is used as given. The name is stored in sLoadFilename for MLoadData. Returns True once
    ''' a name is set and False on cancel; both paths reset the current directory to the application
    ''' folder.
    ''' </summary>
    Public Function MLoadMain(ByRef File As String) As Boolean
        On Error GoTo ErrorHandler

        MLoadMain = False

        If File = "" Then
            If INIFileData.Other.MDTPath = "" Then
                MDIForm1.ComD1Open.InitialDirectory = My.Application.Info.DirectoryPath
            Else
                MDIForm1.ComD1Open.InitialDirectory = INIFileData.Other.MDTPath
            End If
            MDIForm1.ComD1Open.Title = My.Resources.str1138
            MDIForm1.ComD1Open.Filter = "CAMLINK (*.MDT)|*.MDT"
            MDIForm1.ComD1Open.FileName = ""
            MDIForm1.ComD1Open.CheckFileExists = True
            MDIForm1.ComD1Open.ShowReadOnly = False

            Dim retDlgRes As DialogResult

            retDlgRes = MDIForm1.ComD1Open.ShowDialog
            If OK <> retDlgRes Then
                GoTo ErrorHandler
            End If

            INIFileData.Other.MDTPath = Left(MDIForm1.ComD1Open.FileName, InStrRev(MDIForm1.ComD1Open.FileName, IO.Path.DirectorySeparatorChar) - 1)
            sLoadFilename = MDIForm1.ComD1Open.FileName
        Else
            sLoadFilename = File
        End If

        ChDrive(My.Application.Info.DirectoryPath)
        ChDir(My.Application.Info.DirectoryPath)
        Return True

ErrorHandler:
        ChDrive(My.Application.Info.DirectoryPath)
        ChDir(My.Application.Info.DirectoryPath)
        Exit Function

    End Function

    ''' <summary>
    ''' Loads the file named in sLoadFilename. Older layouts are first rewritten into a temporary
    ''' file, then MLoadInit reads and checks the header. The group chain is followed by file
    ''' offset: each group is range-checked, relocated by SetStartMemory and stored, followed by its
    ''' mims and elements. The text block and MLoadAfter finish the load, and the temporary file is
    ''' deleted at the end and in ErrorHandler.
    ''' </summary>
    Public Sub MLoadData()
        Dim File As String
        Dim readBuf(3) As Byte

        On Error GoTo ErrorHandler

        File = sLoadFilename
        fHandle = CreateFile(File, -2147483648, 0, 0, OPEN_EXISTING, FILE_ATTRIBUTE_NORMAL, 0)

        ' The first four bytes are the low part of the stored Som field. The values 290, 244 and
        ' 336 route the file through ConvertX86Project; any other value is read directly with the
        ' native layout.
        ReadBinary(fHandle, readBuf, 4, bytes, 0)
        Dim ver As Integer = BitConverter.ToInt32(readBuf, 0)


        ' Rewinds so that whichever path follows reads the header from offset 0.
        Call FSeek(IntPtr.Zero)

        If ver = 290 Or ver = 244 Or ver = 336 Then
            If ConvertX86Project() = False Then
                MsgBox(My.Resources.str1140)
                fClose(fHandle)

                If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\" + ConvertTempFilename) Then
                    System.IO.File.Delete(My.Application.Info.DirectoryPath & "\" + ConvertTempFilename)
                End If

                Exit Sub
            End If
        End If

        ' MemCheck separates a file too large for free memory (str1139) from one that could not be
        ' read (str1140).
        If MLoadInit() = False Then
            If MemCheck = True Then
                MsgBox(My.Resources.str1139)
            Else
                MsgBox(My.Resources.str1140)
            End If

            fClose(fHandle)
            Exit Sub
        End If

        If MdtreadMode = True Then
            UNewfig(Eizumenid).EsMfilename = sLoadFilename
            EDrawObj.Text = EDrawObj.EsMfilename
        End If
        Dim gPtr As IntPtr
        gPtr = GroupPtr
        ' An empty group chain makes the loaded records the whole drawing through MNewLoadGroup;
        ' otherwise MLoadGroup chains them after the existing tail.
        If Etmemory(Eizumenid).Sog.Equals(IntPtr.Zero) = True Then
            NewFigLoad = True
        Else
            NewFigLoad = False
        End If

        While Not gPtr.Equals(IntPtr.Zero)
            ' GroupPtr holds the file's Sog as an offset. Each group must fit in free memory after
            ' relocation, and its three links must be zero or relocate inside [Noa, Bom];
            ' otherwise the load stops with the read-error message.
            If IsLoadAddressInRange(gPtr.Increment(SetStartMemory), Marshal.SizeOf(GetType(M_GroupData))) = False Then
                GoTo ErrorHandler
            End If
            Call FSeek(gPtr)
            If ReadGroup(fHandle, E_Groupdata, Marshal.SizeOf(GetType(M_GroupData)), bytes, 0) = 0 Then
                Exit Sub
            End If
            If IsMLoadLinkInRange(E_Groupdata.Lpafter) = False Or IsMLoadLinkInRange(E_Groupdata.LpBefore) = False Or IsMLoadLinkInRange(E_Groupdata.Lpstart) = False Then
                GoTo ErrorHandler
            End If

            ' The group's memory address is its file offset plus SetStartMemory. gPtr moves on
            ' through the file-relative Lpafter before MLoadGroup rebases it.
            GSetmemAds = gPtr.Increment(SetStartMemory)
            gPtr = E_Groupdata.Lpafter

            If NewFigLoad = False Then
                Call MLoadGroup()
            Else
                Call MNewLoadGroup()
            End If
        End While
        Call MLoadKoment()

        Call MLoadAfter()

        If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\" + ConvertTempFilename) Then
            System.IO.File.Delete(My.Application.Info.DirectoryPath & "\" + ConvertTempFilename)
        End If

        Exit Sub
ErrorHandler:
        MsgBox(My.Resources.str1140)
        fClose(fHandle)
        If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\" + ConvertTempFilename) Then
            System.IO.File.Delete(My.Application.Info.DirectoryPath & "\" + ConvertTempFilename)
        End If

    End Sub

    ''' <summary>
    ''' Stores one loaded group into a drawing that already has groups. The first group stored is
    ''' chained after the existing tail: the group at Bog gets Lpafter pointing to it, and it gets
    ''' LpBefore = Bog. A group-0 record is first offered to MLoadGroupZero, which appends its mims
    ''' to the existing group 0 and marks this record with uiCount and uiGroupID of −1, so the mim
    ''' loop below does not run a second time.
    ''' </summary>
    Private Sub MLoadGroup()
        Dim i As Integer

        ReadMinPtr = E_Groupdata.Lpstart

        ' A stored uiCount of −1 is handled like a nonzero group ID and bypasses the group-0
        ' merge.
        If E_Groupdata.uiGroupID <> 0 Or E_Groupdata.uiCount = -1 Then
            If FirstSet = False Then

                Call GetGroup2(GroupTemp, Etmemory(Eizumenid).Bog)

                GroupTemp.Lpafter = GSetmemAds
                Call SetGroup(Etmemory(Eizumenid).Bog, GroupTemp, Marshal.SizeOf(GetType(M_GroupData)))
                GroupSet = True
            End If
            ReadMinPtr = E_Groupdata.Lpstart
            MSetmemAds = ReadMinPtr.Increment(SetStartMemory)

            If E_Groupdata.Lpafter.Equals(IntPtr.Zero) = False Then
                E_Groupdata.Lpafter = E_Groupdata.Lpafter.Increment(SetStartMemory)
            End If

            If E_Groupdata.LpBefore.Equals(IntPtr.Zero) = False Then
                E_Groupdata.LpBefore = E_Groupdata.LpBefore.Increment(SetStartMemory)
            End If

            If FirstSet = False Then
                E_Groupdata.LpBefore = Etmemory(Eizumenid).Bog
            End If
            E_Groupdata.Lpstart = E_Groupdata.Lpstart.Increment(SetStartMemory)
            Call InsertDataChangeG()
            Call SetGroup(GSetmemAds, E_Groupdata, Marshal.SizeOf(GetType(M_GroupData)))

            FirstSet = True
        Else

            If MLoadGroupZero() = True Then
                E_Groupdata.uiCount = -1
                E_Groupdata.uiGroupID = -1
            End If

            If FirstSet = False Then
                Call GetGroup2(GroupTemp, Etmemory(Eizumenid).Bog)
                GroupTemp.Lpafter = GSetmemAds
                Call SetGroup(Etmemory(Eizumenid).Bog, GroupTemp, Marshal.SizeOf(GetType(M_GroupData)))
                GroupSet = True
            End If
            ReadMinPtr = E_Groupdata.Lpstart
            MSetmemAds = ReadMinPtr.Increment(SetStartMemory)

            If E_Groupdata.Lpafter.Equals(IntPtr.Zero) = False Then
                E_Groupdata.Lpafter = E_Groupdata.Lpafter.Increment(SetStartMemory)
            End If

            If E_Groupdata.LpBefore.Equals(IntPtr.Zero) = False Then
                E_Groupdata.LpBefore = E_Groupdata.LpBefore.Increment(SetStartMemory)
            End If

            If FirstSet = False Then
                E_Groupdata.LpBefore = Etmemory(Eizumenid).Bog
            End If
            E_Groupdata.Lpstart = E_Groupdata.Lpstart.Increment(SetStartMemory)
            Call InsertDataChangeG()
            Call SetGroup(GSetmemAds, E_Groupdata, Marshal.SizeOf(GetType(M_GroupData)))

            FirstSet = True
        End If
        For i = 1 To E_Groupdata.uiCount
            Call MLoadMim()
        Next

    End Sub

    ''' <summary>
    ''' Stores one group into an empty drawing: its links are relocated with no chaining to earlier
    ''' data and no group-0 merge, then all its mims are loaded.
    ''' </summary>
    Private Sub MNewLoadGroup()
        Dim i As Integer

        ReadMinPtr = E_Groupdata.Lpstart
        MSetmemAds = ReadMinPtr.Increment(SetStartMemory)

        If E_Groupdata.Lpafter.Equals(IntPtr.Zero) = False Then
            E_Groupdata.Lpafter = E_Groupdata.Lpafter.Increment(SetStartMemory)
        End If

        If E_Groupdata.LpBefore.Equals(IntPtr.Zero) = False Then
            E_Groupdata.LpBefore = E_Groupdata.LpBefore.Increment(SetStartMemory)
        End If

        E_Groupdata.Lpstart = E_Groupdata.Lpstart.Increment(SetStartMemory)
        Call InsertDataChangeG()
        Call SetGroup(GSetmemAds, E_Groupdata, Marshal.SizeOf(GetType(M_GroupData)))

        For i = 1 To E_Groupdata.uiCount
            Call MLoadMim()
        Next

    End Sub

    ''' <summary>
    ''' Loads the mim at file offset ReadMinPtr into memory at MSetmemAds, then its elements. After
    ''' the read, ReadMinPtr and MSetmemAds move to the next mim through the file-relative Lpafter,
    ''' so consecutive calls walk the chain. Out-of-range records or links throw
    ''' InvalidDataException, which MLoadData's On Error handler reports.
    ''' </summary>
    Private Sub MLoadMim()
        Dim i As Integer

        If IsLoadAddressInRange(ReadMinPtr.Increment(SetStartMemory), Marshal.SizeOf(GetType(M_MinData))) = False Then
            Throw New InvalidDataException()
        End If

        Call FSeek(ReadMinPtr)

        If ReadMim(fHandle, E_Mindata, Marshal.SizeOf(GetType(M_MinData)), bytes, 0) = 0 Then
            Exit Sub
        End If

        If IsMLoadLinkInRange(E_Mindata.Lpafter) = False Or IsMLoadLinkInRange(E_Mindata.LpBefore) = False Or IsMLoadLinkInRange(E_Mindata.Lpstart) = False Then
            Throw New InvalidDataException()
        End If

        ReadElePtr = E_Mindata.Lpstart
        EleSetmemAds = ReadElePtr.Increment(SetStartMemory)
        ReadMinPtr = E_Mindata.Lpafter

        If E_Mindata.Lpafter.Equals(IntPtr.Zero) = False Then
            E_Mindata.Lpafter = E_Mindata.Lpafter.Increment(SetStartMemory)
        End If

        If E_Mindata.LpBefore.Equals(IntPtr.Zero) = False Then
            E_Mindata.LpBefore = E_Mindata.LpBefore.Increment(SetStartMemory)
        End If
        ' FLpBeforeM, set by MLoadGroupZero to the last mim of the existing group 0, overrides the
        ' back link of the first merged mim once and is then cleared.
        If FLpBeforeM.Equals(IntPtr.Zero) = False Then
            E_Mindata.LpBefore = FLpBeforeM
            FLpBeforeM = IntPtr.Zero
        End If
        E_Mindata.Lpstart = E_Mindata.Lpstart.Increment(SetStartMemory)

        Call InsertDataChangeM()
        Call SetMim(MSetmemAds, E_Mindata, Marshal.SizeOf(GetType(M_MinData)))

        MSetmemAds = ReadMinPtr.Increment(SetStartMemory)

        For i = 1 To E_Mindata.uiCount
            Call MLoadEle()
        Next

    End Sub

    ''' <summary>
    ''' Loads the element at ReadElePtr into EleSetmemAds through the shared Databuff1, with the
    ''' same range checks, relocation and chain advance as MLoadMim. When MdtreadMode is False,
    ''' Change_sel offsets it by the insertion point, and MLoadKomentCountChang renumbers a text
    ''' index before SetEle stores the element.
    ''' </summary>
    Private Sub MLoadEle()

        If IsLoadAddressInRange(ReadElePtr.Increment(SetStartMemory), Marshal.SizeOf(GetType(DataElement))) = False Then
            Throw New InvalidDataException()
        End If

        Call FSeek(ReadElePtr)

        If ReadElement(fHandle, Databuff1, Marshal.SizeOf(GetType(DataElement)), bytes, 0) = 0 Then
            Exit Sub
        End If

        If IsMLoadLinkInRange(Databuff1.Lpafter) = False Or IsMLoadLinkInRange(Databuff1.LpBefore) = False Then
            Throw New InvalidDataException()
        End If

        ReadElePtr = Databuff1.Lpafter

        If Databuff1.Lpafter.Equals(IntPtr.Zero) = False Then
            Databuff1.Lpafter = Databuff1.Lpafter.Increment(SetStartMemory)
        End If

        If Databuff1.LpBefore.Equals(IntPtr.Zero) = False Then
            Databuff1.LpBefore = Databuff1.LpBefore.Increment(SetStartMemory)
        End If

        If MdtreadMode = False Then Call Change_sel(InsertPointX, InsertPointY)
        Call MLoadKomentCountChang()

        Call SetEle(EleSetmemAds, Databuff1, Marshal.SizeOf(GetType(DataElement)))

        EleSetmemAds = ReadElePtr.Increment(SetStartMemory)

    End Sub

    ''' <summary>
    ''' Merges a loaded group-0 record into the existing group 0 found by MLoadInit. If that group
    ''' has mims, its chain is walked uiCount steps to the last one; that mim's Lpafter is pointed
    ''' at the first loaded mim, and its address goes to FLpBeforeM for the reverse link. If it has
    ''' none, the loaded mims become its chain. Returns False and loads nothing when no group 0
    ''' exists; otherwise loads the mims and returns True.
    ''' </summary>
    Private Function MLoadGroupZero() As Boolean
        Dim i As Integer
        Dim j As Short
        Dim HMimPtr As IntPtr
        Dim Save_Memory As IntPtr
        Dim NextMimPtr As IntPtr


        ReadMinPtr = E_Groupdata.Lpstart

        MSetmemAds = ReadMinPtr.Increment(SetStartMemory)

        Save_Memory = Etmemory(Eizumenid).Sog
        MLoadGroupZero = True

        If IntPtr.Equals(ZeroGroupAds, IntPtr.Zero) = False Then
            Call GetGroup2(GroupTemp, ZeroGroupAds)
            If GroupTemp.uiGroupID = 0 Then
                If GroupTemp.uiCount > 0 Then
                    NextMimPtr = GroupTemp.Lpstart
                    For j = 1 To GroupTemp.uiCount
                        HMimPtr = NextMimPtr
                        Call GetMim2(MimTemp, NextMimPtr)
                        NextMimPtr = MimTemp.Lpafter
                    Next
                    ' Example: an existing group 0 with 3 mims and a loaded one with 2 give a
                    ' count of 5, and the third existing mim links to the first loaded one.
                    GroupTemp.uiCount += E_Groupdata.uiCount
                    Call SetGroup(ZeroGroupAds, GroupTemp, Marshal.SizeOf(GetType(M_GroupData)))

                    Call GetMim2(MimTemp, HMimPtr)
                    FLpBeforeM = HMimPtr
                    MimTemp.Lpafter = MSetmemAds
                    Call SetMim(HMimPtr, MimTemp, Marshal.SizeOf(GetType(M_MinData)))
                Else
                    GroupTemp.uiCount = E_Groupdata.uiCount
                    GroupTemp.Lpstart = MSetmemAds
                    Call SetGroup(ZeroGroupAds, GroupTemp, Marshal.SizeOf(GetType(M_GroupData)))

                End If
            End If
        Else
            Return False
        End If
        For i = 1 To E_Groupdata.uiCount
            Call MLoadMim()
        Next

    End Function

    ''' <summary>
    ''' Copies the address and count fields from the Memorytable working block into the tagMCB
    ''' layout used for writing; fields after CondNo are not touched.
    ''' </summary>
    Private Sub BackupTmpMCB()
        tmpMCB.Som = MCBWork.Som
        tmpMCB.Sof = MCBWork.Sof
        tmpMCB.Soc = MCBWork.Soc
        tmpMCB.Noa = MCBWork.Noa
        tmpMCB.Bom = MCBWork.Bom
        tmpMCB.Boe = MCBWork.Boe
        tmpMCB.Boc = MCBWork.Boc
        tmpMCB.Gid = MCBWork.Gid
        tmpMCB.cID = MCBWork.cID
        tmpMCB.Sog = MCBWork.Sog
        tmpMCB.Bog = MCBWork.Bog
        tmpMCB.MaterialNo = MCBWork.MaterialNo
        tmpMCB.AtsusaNo = MCBWork.AtsusaNo
        tmpMCB.CondNo = MCBWork.CondNo
    End Sub

    ''' <summary>
    ''' Reverse of BackupTmpMCB after a header read. The MinR, pen, angle and offset fields of the
    ''' file header are not carried into MCBWork.
    ''' </summary>
    Private Sub RestoreTmpMCB()
        MCBWork.Som = tmpMCB.Som
        MCBWork.Sof = tmpMCB.Sof
        MCBWork.Soc = tmpMCB.Soc
        MCBWork.Noa = tmpMCB.Noa
        MCBWork.Bom = tmpMCB.Bom
        MCBWork.Boe = tmpMCB.Boe
        MCBWork.Boc = tmpMCB.Boc
        MCBWork.Gid = tmpMCB.Gid
        MCBWork.cID = tmpMCB.cID
        MCBWork.Sog = tmpMCB.Sog
        MCBWork.Bog = tmpMCB.Bog
        MCBWork.MaterialNo = tmpMCB.MaterialNo
        MCBWork.AtsusaNo = tmpMCB.AtsusaNo
        MCBWork.CondNo = tmpMCB.CondNo
    End Sub

    ''' <summary>
    ''' True when a record of size bytes starting at address lies wholly inside [Noa, Bom] of the
    ''' current drawing, the free area loaded records are written into. Example: with Noa 20000 and
    ''' Bom 22000, address 21990 with size 16 fails because 22006 &gt; 22000.
    ''' </summary>
    Private Function IsLoadAddressInRange(ByVal address As IntPtr, ByVal size As Integer) As Boolean
        Return address.ToInt64() >= Etmemory(Eizumenid).Noa.ToInt64() AndAlso address.ToInt64() + size <= Etmemory(Eizumenid).Bom.ToInt64()
    End Function

    ''' <summary>
    ''' A stored MDT link passes when it is zero (no link) or, after adding SetStartMemory, points
    ''' inside the free area.
    ''' </summary>
    Private Function IsMLoadLinkInRange(ByVal filePtr As IntPtr) As Boolean
        Return IntPtr.Equals(filePtr, IntPtr.Zero) OrElse IsLoadAddressInRange(filePtr.Increment(SetStartMemory), 1)
    End Function


#Region "convert x86"
    ''' <summary>
    ''' Copies the TempGroup settings into the 32-bit Group_x86 layout, so both older header layouts
    ''' then pass through RestoreGroupFromX86. Layer entries are copied over the source's index
    ''' range.
    ''' </summary>
    Private Sub RestoreOldGroup(src As TempGroup, ByRef target As Group_x86)
        target.ritu = src.ritu
        target.NowRitu = src.NowRitu
        target.Grid_ONOFF = src.Grid_ONOFF
        target.Grid_Ctl = src.Grid_Ctl
        target.G_SpanX = src.G_SpanX
        target.G_SpanY = src.G_SpanY
        target.AutoGroup = src.AutoGroup
        target.AutoGroup2 = src.AutoGroup2
        target.WK_Flag = src.WK_Flag
        target.WK_HL = src.WK_HL
        target.WK_VR = src.WK_VR
        target.Kitenx = src.Kitenx
        target.Kiteny = src.Kiteny
        target.Delete = src.Delete
        target.Inchi_Read = src.Inchi_Read
        target.High_GDP = src.High_GDP
        target.First_Read = src.First_Read

        Dim i As Short

        For i = LBound(src.LayerData) To UBound(src.LayerData)
            target.LayerData(i).View = src.LayerData(i).View
            target.LayerData(i).Cut = src.LayerData(i).Cut
            target.LayerData(i).Color = src.LayerData(i).Color
            target.LayerData(i).ReadColor = src.LayerData(i).ReadColor
        Next

    End Sub

    ''' <summary>
    ''' Widens each 32-bit address into an IntPtr and copies the other fields. The Short flags
    ''' become Boolean through VB conversion, where any nonzero value is True.
    ''' </summary>
    Private Sub RestoreMCBFromX86(src As tagMCB_x86, ByRef target As tagMCB)
        target.Som = New IntPtr(src.Som)
        target.Sof = New IntPtr(src.Sof)
        target.Soc = New IntPtr(src.Soc)
        target.Noa = New IntPtr(src.Noa)
        target.Bom = New IntPtr(src.Bom)
        target.Boe = New IntPtr(src.Boe)
        target.Boc = New IntPtr(src.Boc)
        target.Gid = src.Gid
        target.cID = src.cID
        target.Sog = New IntPtr(src.Sog)
        target.Bog = New IntPtr(src.Bog)
        target.MaterialNo = src.MaterialNo
        target.AtsusaNo = src.AtsusaNo
        target.CondNo = src.CondNo
        target.MinRPress = src.MinRPress
        target.MinRSpeed = src.MinRSpeed
        target.MinRToolNo = src.MinRToolNo
        target.MinRCutterId = src.MinRCutterId
        target.PORCUT = src.PORCUT
        target.fAllPen = src.fAllPen
        target.AllPenPress = src.AllPenPress
        target.AllPenSpeed = src.AllPenSpeed
        target.StartPress = src.StartPress
        target.EndPosID = src.EndPosID
        target.Deg1 = src.Deg1
        target.Deg2 = src.Deg2
        target.Deg3 = src.Deg3
        target.Deg4 = src.Deg4
        target.Deg5 = src.Deg5
        target.Deg6 = src.Deg6
        target.MinR = src.MinR
        target.MinArc = src.MinArc
        target.EndOffsetX = src.EndOffsetX
        target.EndOffsetY = src.EndOffsetY
        target.Work = src.Work
        target.BreakCheck = src.BreakCheck
        target.BreakLength = src.BreakLength
    End Sub

    ''' <summary>
    ''' Builds the native Group from the 32-bit layout, including the layer entries over the
    ''' target's index range and the four TomboInfoStruct points through their Initialize methods.
    ''' </summary>
    Private Sub RestoreGroupFromX86(src As Group_x86, ByRef target As Group)
        target.ritu = src.ritu
        target.NowRitu = src.NowRitu
        target.Grid_ONOFF = src.Grid_ONOFF
        target.Grid_Ctl = src.Grid_Ctl
        target.G_SpanX = src.G_SpanX
        target.G_SpanY = src.G_SpanY
        target.AutoGroup = src.AutoGroup
        target.AutoGroup2 = src.AutoGroup2
        target.WK_Flag = src.WK_Flag
        target.WK_HL = src.WK_HL
        target.WK_VR = src.WK_VR
        target.Kitenx = src.Kitenx
        target.Kiteny = src.Kiteny
        target.Delete = src.Delete
        target.Inchi_Read = src.Inchi_Read
        target.High_GDP = src.High_GDP
        target.First_Read = src.First_Read

        Dim i As Short

        For i = LBound(target.LayerData) To UBound(target.LayerData)
            target.LayerData(i).View = src.LayerData(i).View
            target.LayerData(i).Cut = src.LayerData(i).Cut
            target.LayerData(i).Color = src.LayerData(i).Color
            target.LayerData(i).ReadColor = src.LayerData(i).ReadColor
        Next

        target.TomboInfoStruct.Tomboflag = src.TomboInfoStruct.Tomboflag
        target.TomboInfoStruct.Origin.Initialize(src.TomboInfoStruct.Origin)
        target.TomboInfoStruct.SecondPt.Initialize(src.TomboInfoStruct.SecondPt)
        target.TomboInfoStruct.ThirdPt.Initialize(src.TomboInfoStruct.ThirdPt)
        target.TomboInfoStruct.ForthPt.Initialize(src.TomboInfoStruct.ForthPt)

    End Sub

    ''' <summary>
    ''' Copies a 32-bit group record and widens its three links. The links stay old-file offsets
    ''' until ConvertX86Project translates them.
    ''' </summary>
    Private Sub RestoreGroupDataFromX86(src As M_GroupData_x86, ByRef target As M_GroupData)
        target.Bounds = src.Bounds
        target.uiGroupID = src.uiGroupID
        target.uiCount = src.uiCount
        target.OfsetX = src.OfsetX
        target.OfsetY = src.OfsetY
        Dim i As Short
        For i = LBound(target.Reserve) To UBound(target.Reserve)
            target.Reserve(i) = src.Reserve(i)
        Next
        target.Lpstart = New IntPtr(src.Lpstart)
        target.LpBefore = New IntPtr(src.LpBefore)
        target.Lpafter = New IntPtr(src.Lpafter)
    End Sub

    ''' <summary>
    ''' Same widening for a mim record; links remain old offsets at this stage.
    ''' </summary>
    Private Sub RestoreMimDataFromX86(src As M_MinData_x86, ByRef target As M_MinData)
        target.Bounds = src.Bounds
        target.uiGroupID = src.uiGroupID
        target.uiCount = src.uiCount
        target.OrderChanged = src.OrderChanged
        target.Reserve2 = src.Reserve2
        Dim i As Short
        For i = LBound(target.Reserve) To UBound(target.Reserve)
            target.Reserve(i) = src.Reserve(i)
        Next
        target.Lpstart = New IntPtr(src.Lpstart)
        target.LpBefore = New IntPtr(src.LpBefore)
        target.Lpafter = New IntPtr(src.Lpafter)
    End Sub

    ''' <summary>
    ''' Same widening for an element record; only LpBefore and Lpafter are addresses.
    ''' </summary>
    Private Sub RestoreElementFromX86(src As DataElement_x86, ByRef target As DataElement)
        target.uiType = src.uiType
        target.uiGroupID = src.uiGroupID
        target.X1 = src.X1
        target.Y1 = src.Y1
        target.X2 = src.X2
        target.Y2 = src.Y2
        target.angle = src.angle
        target.UishapeID = src.UishapeID
        target.Uiflag = src.Uiflag
        target.TextValue = src.TextValue
        target.TextIndex = src.TextIndex
        target.LpBefore = New IntPtr(src.LpBefore)
        target.Lpafter = New IntPtr(src.Lpafter)
    End Sub

    ''' <summary>
    ''' Rewrites an older MDT file into ConvertTempFilename in the native layout and leaves fHandle
    ''' open on it for MLoadInit. Pass one walks the old group → mim → element chains, converts each
    ''' record, and gives it a new offset packed in visit order right after the new header,
    ''' recording old → new offsets in table_adress. Pass two writes the control block and header,
    ''' then follows the converted chains in that same order writing records back to back, so each
    ''' lands at its assigned offset. The old block after Noa is copied behind them.
    ''' </summary>
    Private Function ConvertX86Project() As Boolean
        ' Holds the block after the old records, read in one piece; the same 16 MiB becomes the
        ' Bom span of the converted control block.
        Dim addr_Saveback(1024 * 1024 * 16) As Byte
        Dim addr_readsize As Integer

        Try
            Dim gpRead As Group_x86
            Dim gpOldRead As TempGroup
            Dim gpTemp As Group
            Dim McbRead_x86 As tagMCB_x86
            Dim mcbCamlink2_x86 As tagMCB_camlink2_x86
            Dim mcbTemp As tagMCB
            Dim gdRead As M_GroupData_x86
            Dim gdTemp As M_GroupData
            Dim mnRead As M_MinData_x86
            Dim mnTemp As M_MinData
            Dim elRead As DataElement_x86
            Dim elTemp As DataElement
            ' Records keyed by their new offset, plus the old → new offset map. Hashtable.Add
            ' throws when the same old record is reached twice, and the Catch turns that into a
            ' False result.
            Dim table_group As New Hashtable
            Dim table_min As New Hashtable
            Dim table_ele As New Hashtable
            Dim table_adress As New Hashtable

            gpRead.Initialize()
            gpOldRead.Initialize()
            gpTemp.Initialize()
            gdRead.Initialize()
            gdTemp.Initialize()
            mnRead.Initialize()
            mnTemp.Initialize()
            elRead.Initialize()
            elTemp.Initialize()

            table_adress.Add(0, IntPtr.Zero)

            Call FSeek(IntPtr.Zero)

            If ReadTempMCBx86(fHandle, McbRead_x86, Marshal.SizeOf(GetType(tagMCB_x86)), bytes, 0) = 0 Then
                Return False
            End If

            ' For 336 the block is re-read from offset 0 with the Boolean, pack-4 layout and
            ' copied into the 32-bit block; Som keeps 336, which the branches below test.
            If McbRead_x86.Som = 336 Then
                mcbCamlink2_x86 = New tagMCB_camlink2_x86
                Call FSeek(IntPtr.Zero)
                If ReadTempMCB(fHandle, mcbCamlink2_x86, Marshal.SizeOf(GetType(tagMCB_camlink2_x86)), bytes, 0) = 0 Then
                    Return False
                End If
                McbRead_x86 = New tagMCB_x86
                With McbRead_x86
                    .Som = mcbCamlink2_x86.Som
                    .Sof = mcbCamlink2_x86.Sof
                    .Soc = mcbCamlink2_x86.Soc
                    .Noa = mcbCamlink2_x86.Noa
                    .Bom = mcbCamlink2_x86.Bom
                    .Boe = mcbCamlink2_x86.Boe
                    .Boc = mcbCamlink2_x86.Boc
                    .Gid = mcbCamlink2_x86.Gid
                    .cID = mcbCamlink2_x86.cID
                    .Sog = mcbCamlink2_x86.Sog
                    .Bog = mcbCamlink2_x86.Bog
                    .MaterialNo = mcbCamlink2_x86.MaterialNo
                    .AtsusaNo = mcbCamlink2_x86.AtsusaNo
                    .CondNo = mcbCamlink2_x86.CondNo
                    .MinRPress = mcbCamlink2_x86.MinRPress
                    .MinRSpeed = mcbCamlink2_x86.MinRSpeed
                    .MinRToolNo = mcbCamlink2_x86.MinRToolNo
                    .MinRCutterId = mcbCamlink2_x86.MinRCutterId
                    .PORCUT = mcbCamlink2_x86.PORCUT
                    .fAllPen = mcbCamlink2_x86.fAllPen
                    .AllPenPress = mcbCamlink2_x86.AllPenPress
                    .AllPenSpeed = mcbCamlink2_x86.AllPenSpeed
                    .StartPress = mcbCamlink2_x86.StartPress
                    .EndPosID = mcbCamlink2_x86.EndPosID
                    .Deg1 = mcbCamlink2_x86.Deg1
                    .Deg2 = mcbCamlink2_x86.Deg2
                    .Deg3 = mcbCamlink2_x86.Deg3
                    .Deg4 = mcbCamlink2_x86.Deg4
                    .Deg5 = mcbCamlink2_x86.Deg5
                    .Deg6 = mcbCamlink2_x86.Deg6
                    .MinR = mcbCamlink2_x86.MinR
                    .MinArc = mcbCamlink2_x86.MinArc
                    .EndOffsetX = mcbCamlink2_x86.EndOffsetX
                    .EndOffsetY = mcbCamlink2_x86.EndOffsetY
                    .Work = mcbCamlink2_x86.Work
                    .BreakCheck = mcbCamlink2_x86.BreakCheck
                    .BreakLength = mcbCamlink2_x86.BreakLength

                End With
            End If

            RestoreMCBFromX86(McbRead_x86, mcbTemp)

            ' For 336 the Group header is already in the native layout. 244 and 290 are converted
            ' through Group_x86, and any other leading value fails.
            If McbRead_x86.Som = 336 Then
                If ReadZumen(fHandle, gpTemp, Marshal.SizeOf(GetType(Group)), bytes, 0) = 0 Then
                    Return False
                End If
            Else
                If McbRead_x86.Som = 244 Then
                    If ReadZumen2(fHandle, gpOldRead, Marshal.SizeOf(GetType(TempGroup)), bytes, 0) = 0 Then
                        Return False
                    End If

                    RestoreOldGroup(gpOldRead, gpRead)
                ElseIf McbRead_x86.Som = 290 Then
                    If ReadZumenx86(fHandle, gpRead, Marshal.SizeOf(GetType(Group_x86)), bytes, 0) = 0 Then
                        Return False
                    End If
                Else
                    Return False
                End If

                RestoreGroupFromX86(gpRead, gpTemp)
            End If

            Dim gAds As IntPtr
            gAds = New IntPtr(McbRead_x86.Sog)
            Dim i As Short
            Dim j As Short

            Dim mnAds As IntPtr
            Dim elAds As IntPtr

            Dim gStartAds As IntPtr

            Dim mimCNT As Integer
            Dim eleCNT As Integer

            Dim translateAds As IntPtr


            ' New offsets start straight after the native tagMCB and Group header, where MLoadInit
            ' expects the record area.
            gStartAds = New IntPtr(Marshal.SizeOf(GetType(tagMCB)) + Marshal.SizeOf(GetType(Group)))
            While IntPtr.Equals(gAds, IntPtr.Zero) = False
                Call FSeek(gAds)
                If ReadGroup(fHandle, gdRead, Marshal.SizeOf(GetType(M_GroupData_x86)), bytes, 0) = 0 Then
                    Return False
                End If
                RestoreGroupDataFromX86(gdRead, gdTemp)
                table_group.Add(gStartAds, gdTemp)
                table_adress.Add(gAds, gStartAds)

                mimCNT = gdRead.uiCount
                mnAds = New IntPtr(gdRead.Lpstart)

                gStartAds = gStartAds.Increment(Marshal.SizeOf(GetType(M_GroupData)))

                For i = 1 To mimCNT

                    Call FSeek(mnAds)
                    If ReadMim(fHandle, mnRead, Marshal.SizeOf(GetType(M_MinData_x86)), bytes, 0) = 0 Then
                        Return False
                    End If
                    RestoreMimDataFromX86(mnRead, mnTemp)

                    table_min.Add(gStartAds, mnTemp)
                    table_adress.Add(mnAds, gStartAds)

                    eleCNT = mnRead.uiCount
                    elAds = New IntPtr(mnRead.Lpstart)

                    gStartAds = gStartAds.Increment(Marshal.SizeOf(GetType(M_MinData)))

                    For j = 1 To eleCNT

                        Call FSeek(elAds)
                        If ReadElement(fHandle, elRead, Marshal.SizeOf(GetType(DataElement_x86)), bytes, 0) = 0 Then
                            Return False
                        End If
                        RestoreElementFromX86(elRead, elTemp)

                        table_ele.Add(gStartAds, elTemp)
                        table_adress.Add(elAds, gStartAds)
                        gStartAds = gStartAds.Increment(Marshal.SizeOf(GetType(DataElement)))

                        elAds = New IntPtr(elRead.Lpafter)
                    Next
                    mnAds = New IntPtr(mnRead.Lpafter)
                Next
                gAds = New IntPtr(gdRead.Lpafter)
            End While

            ' Copies whatever follows the old Noa, which holds the text block, in one read of up
            ' to 16 MiB; addr_readsize receives the bytes actually read.
            Call FSeek(New IntPtr(McbRead_x86.Noa))
            If ReadBinary(fHandle, addr_Saveback, 1024 * 1024 * 16, addr_readsize, 0) = 0 Then Return False

            '一旦閉じます
            fClose(fHandle)

            fHandle = CreateFile(My.Application.Info.DirectoryPath & "\" + ConvertTempFilename, FILE_FLAG_OVERLAPPED, 0, 0, CREATE_ALWAYS, FILE_ATTRIBUTE_NORMAL, 0)
            If fHandle.ToInt64.Equals(INVALID_HANDLE_VALUE) Then
                Return False
            End If

            '書き込みを始めます

            translateAds = table_adress(mcbTemp.Som)
            ' Each control-block address is translated to its new offset. Bom is set 16 MiB past
            ' Som, and Noa becomes the end of the packed records, where the copied block will sit
            ' and where MLoadKoment will look for texts.
            mcbTemp.Som = translateAds

            mcbTemp.Bom = mcbTemp.Som.Increment(1024 * 1024 * 16)

            translateAds = table_adress(mcbTemp.Sog)
            mcbTemp.Sog = translateAds
            translateAds = table_adress(mcbTemp.Bog)
            mcbTemp.Bog = translateAds

            translateAds = table_adress(mcbTemp.Soc)
            mcbTemp.Soc = translateAds
            translateAds = table_adress(mcbTemp.Boc)
            mcbTemp.Boc = translateAds

            translateAds = table_adress(mcbTemp.Sof)
            mcbTemp.Sof = translateAds
            translateAds = table_adress(mcbTemp.Boe)
            mcbTemp.Boe = translateAds

            mcbTemp.Noa = gStartAds

            If WriteTempMCB(fHandle, mcbTemp, Marshal.SizeOf(GetType(tagMCB)), bytes, 0) = 0 Then
                Return False
            End If

            If WriteZumen(fHandle, gpTemp, Marshal.SizeOf(GetType(Group)), bytes, 0) = 0 Then
                GoTo ErrorHandler
            End If

            Dim mimAds As IntPtr
            Dim eleAds As IntPtr

            ' Pass two follows the just-translated new-offset links, so the walk order matches the
            ' order in which pass one assigned offsets and no seeks are needed.
            gAds = mcbTemp.Sog
            While IntPtr.Equals(gAds, IntPtr.Zero) = False

                gdTemp = table_group.Item(gAds)
                translateAds = table_adress.Item(gdTemp.Lpstart)
                gdTemp.Lpstart = translateAds
                translateAds = table_adress.Item(gdTemp.LpBefore)
                gdTemp.LpBefore = translateAds
                translateAds = table_adress.Item(gdTemp.Lpafter)
                gdTemp.Lpafter = translateAds
                If WriteGroup(fHandle, gdTemp, Marshal.SizeOf(GetType(M_GroupData)), bytes, 0) = 0 Then
                    Return False
                End If

                mimCNT = gdTemp.uiCount
                mimAds = gdTemp.Lpstart
                For i = 1 To mimCNT

                    mnTemp = table_min.Item(mimAds)
                    translateAds = table_adress.Item(mnTemp.Lpstart)
                    mnTemp.Lpstart = translateAds
                    translateAds = table_adress.Item(mnTemp.LpBefore)
                    mnTemp.LpBefore = translateAds
                    translateAds = table_adress.Item(mnTemp.Lpafter)
                    mnTemp.Lpafter = translateAds

                    If WriteMim(fHandle, mnTemp, Marshal.SizeOf(GetType(M_MinData)), bytes, 0) = 0 Then
                        Return False
                    End If

                    eleCNT = mnTemp.uiCount
                    eleAds = mnTemp.Lpstart
                    For j = 1 To eleCNT


                        elTemp = table_ele.Item(eleAds)
                        translateAds = table_adress.Item(elTemp.LpBefore)
                        elTemp.LpBefore = translateAds
                        translateAds = table_adress.Item(elTemp.Lpafter)
                        elTemp.Lpafter = translateAds
                        If WriteElement(fHandle, elTemp, Marshal.SizeOf(GetType(DataElement)), bytes, 0) = 0 Then
                            Return False
                        End If


                        eleAds = elTemp.Lpafter

                    Next j

                    mimAds = mnTemp.Lpafter
                Next i

                gAds = gdTemp.Lpafter
            End While

            ' Appended at the current position, which equals the new Noa after the last record.
            If WriteBinary(fHandle, addr_Saveback, addr_readsize, bytes, 0) = 0 Then Return False

            fClose(fHandle)
            ' Reopened for reading, so MLoadInit and the loaders read the converted data through
            ' fHandle from offset 0.
            fHandle = CreateFile(My.Application.Info.DirectoryPath & "\" + ConvertTempFilename, -2147483648, 0, 0, OPEN_EXISTING, FILE_ATTRIBUTE_NORMAL, 0)
            If fHandle.Equals(-1) Then
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try

        Return True
ErrorHandler:
        Return False

    End Function

#End Region

#Region "MDT2"
    ''' <summary>
    ''' Entry point for saving as MDT2. It follows MSaveMain's flow with the MDT2 file name and
    ''' filter: dialog when needed, create with overwrite, then MDT2SaveInit, MDT2SaveHeader,
    ''' MDT2SaveData and the shared MSaveAfter. Unlike MSaveMain, it sets FormSaveCheck back to True
    ''' when creating or writing fails.
    ''' </summary>
    Public Function MDT2SaveMain(ByRef UpdateFlag As Boolean) As Boolean
        On Error GoTo ErrorHandler

        Dim NowTime As Single
        Dim SaveCursor As Cursor
        Dim MainDialogBoxBadge As Boolean
        Dim retDlgRes As DialogResult
        Dim fName As String

        MDT2SaveMain = False

        SaveCursor = EDrawObj.Cursor

        If Etmemory(Eizumenid).Soc.Equals(IntPtr.Zero) = True Then
            Exit Function
        End If

        If EDrawObj.EsMDT2FilePath = "" Or UpdateFlag = False Then
            If INIFileData.Other.MDTPath = "" Then
                MDIForm1.ComD1Save.InitialDirectory = My.Application.Info.DirectoryPath
            Else
                MDIForm1.ComD1Save.InitialDirectory = INIFileData.Other.MDTPath
            End If
            MDIForm1.ComD1Save.Title = My.Resources.str1134
            MDIForm1.ComD1Save.Filter = CAMLINK2_Extension_Filter
            MDIForm1.ComD1Save.FileName = ""
            MDIForm1.ComD1Save.DefaultExt = CAMLINK2_Extension
            MDIForm1.ComD1Save.OverwritePrompt = True

            '背景データをアクティブにします
            Dim tmpEizumenid As Short
            ' Eizumenid and EDrawObj are kept across ShowDialog and put back if they changed while
            ' the dialog was open, so the save still targets the drawing it started on.
            Dim tmpDrawObj As Object
            tmpEizumenid = Eizumenid
            tmpDrawObj = Nothing
            tmpDrawObj = UNewfig(tmpEizumenid)
            tmpDrawObj = EDrawObj

            retDlgRes = MDIForm1.ComD1Save.ShowDialog

            If Eizumenid <> tmpEizumenid Then
                Eizumenid = tmpEizumenid
                EDrawObj = tmpDrawObj
                Call SetObjectGraphics(EDrawObj)
            End If

            If OK <> retDlgRes Then
                GoTo ErrorHandler
            End If

            INIFileData.Other.MDTPath = Left(MDIForm1.ComD1Save.FileName, InStrRev(MDIForm1.ComD1Save.FileName, IO.Path.DirectorySeparatorChar) - 1)
            UNewfig(Eizumenid).EsMDT2FilePath = MDIForm1.ComD1Save.FileName
            EDrawObj.Text = UNewfig(Eizumenid).EsMDT2FilePath
        End If

        EDrawObj.FormSaveCheck = False

        fName = UNewfig(Eizumenid).EsMDT2FilePath
        fHandle = CreateFile(fName, FILE_FLAG_OVERLAPPED, 0, 0, CREATE_ALWAYS, FILE_ATTRIBUTE_NORMAL, 0)

        If fHandle.ToInt64.Equals(INVALID_HANDLE_VALUE) = True Then
            MsgBox(My.Resources.str1135)
            EDrawObj.FormSaveCheck = True
            ChDrive(My.Application.Info.DirectoryPath)
            ChDir(My.Application.Info.DirectoryPath)
            Exit Function
        End If
        EDrawObj.Cursor = Cursors.WaitCursor
        SaveLoad.Show()
        SaveLoad.Refresh()
        MainDialogBoxBadge = True

        NowTime = DateAndTime.Timer
        While (DateAndTime.Timer - NowTime <= 1)
        End While

        Call MDT2SaveInit()
        Call MDT2SaveHeader()

        If MDT2SaveData() = False Then
            MsgBox(My.Resources.str1135)
            EDrawObj.FormSaveCheck = True
            fClose(fHandle)
            EDrawObj.Cursor = SaveCursor
            ChDrive(My.Application.Info.DirectoryPath)
            ChDir(My.Application.Info.DirectoryPath)
            SaveLoad.Close()
            Exit Function
        End If

        Call MSaveAfter()

        MDT2SaveMain = True

        EDrawObj.Cursor = Cursors.Default
        ChDrive(My.Application.Info.DirectoryPath)
        ChDir(My.Application.Info.DirectoryPath)
        SaveLoad.Close()
        Exit Function

ErrorHandler:
        If retDlgRes <> DialogResult.Cancel Then
            MsgBox(Err.Description, MsgBoxStyle.Critical, My.Resources.str1136)
            fClose(fHandle)
        End If

        EDrawObj.Cursor = SaveCursor
        MDIForm1.toolStripStatusLabel2.Text = ""
        ChDrive(My.Application.Info.DirectoryPath)
        ChDir(My.Application.Info.DirectoryPath)

        If MainDialogBoxBadge = True Then
            SaveLoad.Close()
        End If

    End Function

    ''' <summary>
    ''' Same preparation as MSaveInit. MDT2Save_FigureData later replaces StartMemory with its own
    ''' base.
    ''' </summary>
    Private Sub MDT2SaveInit()
        Dim Save_Memory As IntPtr

        Save_Memory = Etmemory(Eizumenid).Som
        Call GerBage()
        Call GerBageAfter(Save_Memory)
        GroupAdr = Etmemory(Eizumenid).Sog
        MimAdr = Etmemory(Eizumenid).Soc
        EleAdr = Etmemory(Eizumenid).Sof
        NGroup = 0
        NMim = 0
        NEle = 0
        GroupPtr = IntPtr.Zero
        GroupOrg = GroupPtr

        StartMemory = Etmemory(Eizumenid).Som

    End Sub

    ''' <summary>
    ''' Writes the leading section table: the version value, the number of entries, then each
    ''' entry's 4-byte type ID and 4-byte record size, as Int32 values from BitConverter. The loader
    ''' reads this table first, uses the sizes as read lengths, and uses the IDs to decide which
    ''' sections to read.
    ''' </summary>
    Private Function MDT2SaveHeader() As Boolean
        Dim ret_MDT2Save_SetHeaderDataList As Boolean
        MDT2SaveHeader = False

        ret_MDT2Save_SetHeaderDataList = MDT2Save_SetHeaderDataList()

        If ret_MDT2Save_SetHeaderDataList = False Then
            Exit Function
        End If

        Dim readByte() As Byte
        Dim readInt As Integer
        Dim i As Integer

        ' 1 equals MDT2_FileVer1, the only leading value MDT2Load accepts; MDT files start with
        ' their Som value instead.
        readInt = 1
        readByte = BitConverter.GetBytes(readInt)
        WriteBinary(fHandle, readByte, 4, bytes, 0)

        readInt = HeaderDataList.Count
        readByte = BitConverter.GetBytes(readInt)
        WriteBinary(fHandle, readByte, 4, bytes, 0)

        For i = 0 To HeaderDataList.Count - 1
            readInt = HeaderDataList(i).DataTypeID
            readByte = BitConverter.GetBytes(readInt)
            WriteBinary(fHandle, readByte, 4, bytes, 0)

            readInt = HeaderDataList(i).DataSize
            readByte = BitConverter.GetBytes(readInt)
            WriteBinary(fHandle, readByte, 4, bytes, 0)

        Next

        MDT2SaveHeader = True

    End Function
    ''' <summary>
    ''' Fills HeaderDataList for the save version with one entry per record type and its current
    ''' Marshal size. Only the four header IDs start sections in MDT2SaveData; the rest only publish
    ''' record sizes for the loader's checks. An unknown MDT2_NowSaveVer returns False, and
    ''' MDT2SaveHeader then writes no table.
    ''' </summary>
    Private Function MDT2Save_SetHeaderDataList() As Boolean
        Dim tmpHeaderData As MDT2_DataSize
        MDT2Save_SetHeaderDataList = False

        HeaderDataList.Clear()

        Select Case MDT2_NowSaveVer
            Case MDT2_FileVer1
                tmpHeaderData.DataTypeID = DataID_DrawingDataHeader
                tmpHeaderData.DataSize = Marshal.SizeOf(GetType(MDT2_mdt2DataHeader))
                HeaderDataList.Add(tmpHeaderData)

                tmpHeaderData.DataTypeID = DataID_FigureDataHeader
                tmpHeaderData.DataSize = Marshal.SizeOf(GetType(MDT2_figureDataHeader))
                HeaderDataList.Add(tmpHeaderData)

                tmpHeaderData.DataTypeID = DataID_GroupData
                tmpHeaderData.DataSize = Marshal.SizeOf(GetType(M_GroupData))
                HeaderDataList.Add(tmpHeaderData)

                tmpHeaderData.DataTypeID = DataID_MimData
                tmpHeaderData.DataSize = Marshal.SizeOf(GetType(M_MinData))
                HeaderDataList.Add(tmpHeaderData)

                tmpHeaderData.DataTypeID = DataID_ElementData
                tmpHeaderData.DataSize = Marshal.SizeOf(GetType(DataElement))
                HeaderDataList.Add(tmpHeaderData)

                tmpHeaderData.DataTypeID = DataID_LayerData
                tmpHeaderData.DataSize = Marshal.SizeOf(GetType(M_Layer))
                HeaderDataList.Add(tmpHeaderData)

                tmpHeaderData.DataTypeID = DataID_TextDataHeader
                tmpHeaderData.DataSize = Marshal.SizeOf(GetType(MDT2_TextDataHeader))
                HeaderDataList.Add(tmpHeaderData)

                tmpHeaderData.DataTypeID = DataID_TextData
                tmpHeaderData.DataSize = Marshal.SizeOf(GetType(MDT2_TextData))
                HeaderDataList.Add(tmpHeaderData)

                tmpHeaderData.DataTypeID = DataID_LayerTableDataHeader
                tmpHeaderData.DataSize = Marshal.SizeOf(GetType(MDT2_LayerTableDataHeader))
                HeaderDataList.Add(tmpHeaderData)

                tmpHeaderData.DataTypeID = DataID_LayerTableData
                tmpHeaderData.DataSize = Marshal.SizeOf(GetType(MDT2_LayerTableData))
                HeaderDataList.Add(tmpHeaderData)
            Case Else
                Exit Function
        End Select

        MDT2Save_SetHeaderDataList = True
    End Function

    ''' <summary>
    ''' Writes sections in table order: a placeholder drawing header, the figure section, texts,
    ''' then the layer table; each section routine records its start in tmp_mdt2DataHeader.
    ''' Afterwards the drawing header is written again over its placeholder so those start offsets
    ''' and the checksum are filled in. Texts must come after the figure section because
    ''' MDT2Save_GroupData collects them.
    ''' </summary>
    Private Function MDT2SaveData() As Boolean
        Dim i As Integer
        Dim headerSetFlag As Boolean = False

        MDT2SaveData = False

        For i = 0 To HeaderDataList.Count - 1
            Select Case HeaderDataList(i).DataTypeID
                Case DataID_DrawingDataHeader
                    Call MDT2Save_DrawingData(headerSetFlag)
                    headerSetFlag = True
                Case DataID_FigureDataHeader
                    If MDT2Save_FigureData() = False Then Exit Function
                Case DataID_TextDataHeader
                    Call MDT2Save_TextData()
                Case DataID_LayerTableDataHeader
                    Call MDT2Save_LayerTableData()
            End Select
        Next
        If headerSetFlag = True Then
            Call MDT2Save_DrawingData(headerSetFlag)
        End If

        MDT2SaveData = True
    End Function

    ''' <summary>
    ''' First call (DataSet False): remembers where the header goes, fills it from jele3 with
    ''' section offsets zeroed and the tombo fields cleared, and writes it. Second call: stores the
    ''' file length as checksum, seeks back to the remembered position and rewrites the header with
    ''' the offsets recorded in between.
    ''' </summary>
    Private Function MDT2Save_DrawingData(DataSet As Boolean) As Boolean

        MDT2Save_DrawingData = False

        If DataSet = False Then
            mdt2DataHeaderSetPtr = getNowFilePtr()
            tmp_mdt2DataHeader.checksum = 0
            tmp_mdt2DataHeader.figureStartAddress = IntPtr.Zero
            tmp_mdt2DataHeader.textStartAddress = IntPtr.Zero
            tmp_mdt2DataHeader.layerTableStartAddress = IntPtr.Zero
            tmp_mdt2DataHeader.scale = jele3(Eizumenid).NowRitu

            tmp_mdt2DataHeader.gridShow = jele3(Eizumenid).Grid_ONOFF
            tmp_mdt2DataHeader.gridCtl = jele3(Eizumenid).Grid_Ctl
            tmp_mdt2DataHeader.gridSpanX = jele3(Eizumenid).G_SpanX
            tmp_mdt2DataHeader.gridSpanY = jele3(Eizumenid).G_SpanY

            tmp_mdt2DataHeader.workShape = jele3(Eizumenid).WK_Flag
            tmp_mdt2DataHeader.workWidth = jele3(Eizumenid).WK_HL
            tmp_mdt2DataHeader.workHeight = jele3(Eizumenid).WK_VR

            tmp_mdt2DataHeader.originPositionX = jele3(Eizumenid).Kitenx
            tmp_mdt2DataHeader.originPositionY = jele3(Eizumenid).Kiteny

            tmp_mdt2DataHeader.tomboRecognition = False
            tmp_mdt2DataHeader.tomboCnt = 0
            tmp_mdt2DataHeader.tomboShape = 0
            tmp_mdt2DataHeader.tomboOriginX = 0
            tmp_mdt2DataHeader.tomboOriginY = 0
            WriteMDT2_mdt2DataHeader(fHandle, tmp_mdt2DataHeader, Marshal.SizeOf(GetType(MDT2_mdt2DataHeader)), bytes, 0)

            MDT2Save_DrawingData = True
        Else
            tmp_mdt2DataHeader.checksum = setFilePtrFileEnd().ToInt32
            Call FSeek(mdt2DataHeaderSetPtr)
            WriteMDT2_mdt2DataHeader(fHandle, tmp_mdt2DataHeader, Marshal.SizeOf(GetType(MDT2_mdt2DataHeader)), bytes, 0)
            MDT2Save_DrawingData = True
        End If
    End Function

    ''' <summary>
    ''' Writes the figure header at the current position, then every record at its memory address
    ''' plus StartMemory, where StartMemory = (position after the header) − Som, so memory Som maps
    ''' to the first byte after the header. The header's own addresses are shifted the same way, and
    ''' its counts come from Gid, cID and LayerCnt. Example: header at 80 with size 112 and Som
    ''' 10000 give StartMemory −9808, so a group at 10120 is written at 312.
    ''' </summary>
    Private Function MDT2Save_FigureData() As Boolean
        MDT2Save_FigureData = False
        Dim setFigureDataHeader As MDT2_figureDataHeader

        tmp_mdt2DataHeader.figureStartAddress = getNowFilePtr()

        StartMemory = tmp_mdt2DataHeader.figureStartAddress.Increment(Marshal.SizeOf(GetType(MDT2_figureDataHeader))).Decrement(Etmemory(Eizumenid).Som)


        setFigureDataHeader.elementStartAddress = Etmemory(Eizumenid).Sof.Increment(StartMemory)
        setFigureDataHeader.elementEndAddress = Etmemory(Eizumenid).Boe.Increment(StartMemory)
        setFigureDataHeader.mimStartAddress = Etmemory(Eizumenid).Soc.Increment(StartMemory)
        setFigureDataHeader.mimEndAddress = Etmemory(Eizumenid).Boc.Increment(StartMemory)
        setFigureDataHeader.mimCnt = Etmemory(Eizumenid).cID
        setFigureDataHeader.groupStartAddress = Etmemory(Eizumenid).Sog.Increment(StartMemory)
        setFigureDataHeader.groupEndAddress = Etmemory(Eizumenid).Bog.Increment(StartMemory)
        setFigureDataHeader.groupCnt = Etmemory(Eizumenid).Gid
        setFigureDataHeader.layerStartAddress = Etmemory(Eizumenid).Sol.Increment(StartMemory)
        setFigureDataHeader.layerEndAddress = Etmemory(Eizumenid).Bol.Increment(StartMemory)
        setFigureDataHeader.layerCnt = Etmemory(Eizumenid).LayerCnt
        setFigureDataHeader.nextAddress = Etmemory(Eizumenid).Noa.Increment(StartMemory)

        WriteMDT2_figureDataHeader(fHandle, setFigureDataHeader, Marshal.SizeOf(GetType(MDT2_figureDataHeader)), bytes, 0)

        If MDT2Save_GroupData() = False Then Exit Function
        ' Records were written with seeks, so the position is moved to the end of the file before
        ' the next section is appended.
        Call setFilePtrFileEnd()
        MDT2Save_FigureData = True
    End Function

    ''' <summary>
    ''' Walks the groups from Sog, each group's mims (up to uiCount or a null link) and each mim's
    ''' elements, rebasing non-null links by StartMemory and writing each record at its shifted
    ''' address. It then does the same for at most LayerCnt layer records from Sol. Text elements
    ''' are numbered into SaveTextData/Textbuf exactly as in MSaveElement. A failed write ends the
    ''' function with False.
    ''' </summary>
    Private Function MDT2Save_GroupData() As Boolean
        Dim groupDataBuf As M_GroupData
        Dim MinDataBuf As M_MinData
        Dim ElementBuf As DataElement
        Dim layerBuf As M_Layer
        Dim gptr As IntPtr
        Dim gNext As IntPtr
        Dim mptr As IntPtr
        Dim mNext As IntPtr
        Dim eptr As IntPtr
        Dim eNext As IntPtr
        Dim lptr As IntPtr
        Dim lNext As IntPtr
        Dim j As Integer
        Dim i As Integer
        Dim k As Integer
        Dim tmpToAddress As IntPtr
        MDT2Save_GroupData = False
        SaveTextcount = 0
        ReDim SaveTextData(SaveTextcount)
        ReDim Textbuf(SaveTextcount)

        gptr = Etmemory(Eizumenid).Sog
        While IntPtr.Equals(gptr, IntPtr.Zero) = False
            Call GetGroup2(groupDataBuf, gptr)
            gNext = groupDataBuf.Lpafter
            mptr = groupDataBuf.Lpstart

            'mim data
            For i = 0 To groupDataBuf.uiCount - 1
                If IntPtr.Equals(mptr, IntPtr.Zero) Then
                    Exit For
                End If
                Call GetMim2(MinDataBuf, mptr)
                mNext = MinDataBuf.Lpafter
                eptr = MinDataBuf.Lpstart

                'element data
                For k = 0 To MinDataBuf.uiCount - 1


                    If IntPtr.Equals(eptr, IntPtr.Zero) Then
                        Exit For
                    End If

                    Call GetEle2(ElementBuf, eptr)
                    eNext = ElementBuf.Lpafter
                    If ElementBuf.Lpafter.Equals(IntPtr.Zero) = False Then
                        ElementBuf.Lpafter = ElementBuf.Lpafter.Increment(StartMemory)
                    End If
                    If ElementBuf.LpBefore.Equals(IntPtr.Zero) = False Then
                        ElementBuf.LpBefore = ElementBuf.LpBefore.Increment(StartMemory)
                    End If

                    If ElementBuf.uiType = 7 Then
                        ReDim Preserve SaveTextData(SaveTextcount)
                        ReDim Preserve Textbuf(SaveTextcount)

                        SaveTextData(SaveTextcount).Width = CInt(ElementBuf.X2)
                        SaveTextData(SaveTextcount).Height = CInt(ElementBuf.Y2)
                        SaveTextData(SaveTextcount).angle = CInt(ElementBuf.angle)
                        Textbuf(SaveTextcount) = DxfText(ElementBuf.TextIndex).McamText
                        ElementBuf.TextIndex = SaveTextcount
                        SaveTextcount += 1
                    End If

                    tmpToAddress = eptr.Increment(StartMemory)
                    FSeek(tmpToAddress)
                    If WriteElement(fHandle, ElementBuf, Marshal.SizeOf(GetType(DataElement)), bytes, 0) = 0 Then
                        GoTo ErrorHandler
                    End If

                    eptr = eNext
                Next

                If Not IntPtr.Equals(MinDataBuf.Lpafter, IntPtr.Zero) Then
                    MinDataBuf.Lpafter = MinDataBuf.Lpafter.Increment(StartMemory)
                End If
                If Not IntPtr.Equals(MinDataBuf.LpBefore, IntPtr.Zero) Then
                    MinDataBuf.LpBefore = MinDataBuf.LpBefore.Increment(StartMemory)
                End If
                If Not IntPtr.Equals(MinDataBuf.Lpstart, IntPtr.Zero) Then
                    MinDataBuf.Lpstart = MinDataBuf.Lpstart.Increment(StartMemory)
                End If
                ' Mims also carry per-layer chain links, which are rebased like the others so the
                ' layer chains survive the round trip.
                If Not IntPtr.Equals(MinDataBuf.lpLayerNext, IntPtr.Zero) Then
                    MinDataBuf.lpLayerNext = MinDataBuf.lpLayerNext.Increment(StartMemory)
                End If
                If Not IntPtr.Equals(MinDataBuf.lpLayerPrev, IntPtr.Zero) Then
                    MinDataBuf.lpLayerPrev = MinDataBuf.lpLayerPrev.Increment(StartMemory)
                End If

                tmpToAddress = mptr.Increment(StartMemory)
                FSeek(tmpToAddress)
                If WriteMim(fHandle, MinDataBuf, Marshal.SizeOf(GetType(M_MinData)), bytes, 0) = 0 Then
                    GoTo ErrorHandler
                End If

                mptr = mNext
            Next


            If Not IntPtr.Equals(groupDataBuf.Lpafter, IntPtr.Zero) Then
                groupDataBuf.Lpafter = groupDataBuf.Lpafter.Increment(StartMemory)
            End If
            If Not IntPtr.Equals(groupDataBuf.LpBefore, IntPtr.Zero) Then
                groupDataBuf.LpBefore = groupDataBuf.LpBefore.Increment(StartMemory)
            End If
            If Not IntPtr.Equals(groupDataBuf.Lpstart, IntPtr.Zero) Then
                groupDataBuf.Lpstart = groupDataBuf.Lpstart.Increment(StartMemory)
            End If

            tmpToAddress = gptr.Increment(StartMemory)
            FSeek(tmpToAddress)
            If WriteGroup(fHandle, groupDataBuf, Marshal.SizeOf(GetType(M_GroupData)), bytes, 0) = 0 Then
                GoTo ErrorHandler
            End If

            gptr = gNext
        End While

        lptr = Etmemory(Eizumenid).Sol
        For j = 0 To Etmemory(Eizumenid).LayerCnt - 1

            If IntPtr.Equals(lptr, IntPtr.Zero) Then
                Exit For
            End If
            Call GetLayerWrapper(layerBuf, lptr)
            lNext = layerBuf.lpNext
            If Not IntPtr.Equals(layerBuf.lpNext, IntPtr.Zero) Then
                layerBuf.lpNext = layerBuf.lpNext.Increment(StartMemory)
            End If
            If Not IntPtr.Equals(layerBuf.lpPrev, IntPtr.Zero) Then
                layerBuf.lpPrev = layerBuf.lpPrev.Increment(StartMemory)
            End If
            If Not IntPtr.Equals(layerBuf.lpStart, IntPtr.Zero) Then
                layerBuf.lpStart = layerBuf.lpStart.Increment(StartMemory)
            End If

            tmpToAddress = lptr.Increment(StartMemory)
            FSeek(tmpToAddress)
            If WriteLayer(fHandle, layerBuf, Marshal.SizeOf(GetType(M_Layer)), bytes, 0) = 0 Then
                GoTo ErrorHandler
            End If

            lptr = lNext

        Next

        MDT2Save_GroupData = True

ErrorHandler:
    End Function

    ''' <summary>
    ''' Records the section start, then writes the text count and, for each text, an MDT2_TextData
    ''' (length = characters × 2, width, height, angle) followed by one 2-byte code page 932 slot
    ''' per character. MDT2Load_TextData reads this sequence back.
    ''' </summary>
    Private Function MDT2Save_TextData() As Boolean
        Dim textDataHeader As MDT2_TextDataHeader
        Dim textData As MDT2_TextData
        Dim i As Integer
        Dim forCount As Integer
        Dim strText As String

        MDT2Save_TextData = False

        tmp_mdt2DataHeader.textStartAddress = getNowFilePtr()
        textDataHeader.TextCount = SaveTextcount
        WriteMDT2_TextDataHeader(fHandle, textDataHeader, Marshal.SizeOf(GetType(MDT2_TextDataHeader)), bytes, 0)

        For i = 0 To SaveTextcount - 1
            textData.TextLength = Textbuf(i).Length * 2
            textData.Width = SaveTextData(i).Width
            textData.Height = SaveTextData(i).Height
            textData.Angle = SaveTextData(i).angle
            WriteMDT2_TextData(fHandle, textData, Marshal.SizeOf(GetType(MDT2_TextData)), bytes, 0)

            For forCount = 1 To Textbuf(i).Length
                strText = LSet(Mid(Textbuf(i), forCount, 1), 1)
                WriteBinary(fHandle, Text.Encoding.GetEncoding(932).GetBytes(strText), 2, bytes, 0)
            Next
        Next
        MDT2Save_TextData = True
    End Function

    ''' <summary>
    ''' Writes the drawing's layer table: the count, then for each layer its ID, name byte length
    ''' (characters × 2), colour, the three Boolean flags as 0/1 and condition ID, followed by the
    ''' name in 2-byte slots.
    ''' </summary>
    Private Function MDT2Save_LayerTableData() As Boolean

        Dim layerTableDataHeader As MDT2_LayerTableDataHeader
        Dim tableData As MDT2_LayerTableData
        Dim i As Integer
        Dim forCount As Integer
        Dim strText As String

        MDT2Save_LayerTableData = False

        tmp_mdt2DataHeader.layerTableStartAddress = getNowFilePtr()
        layerTableDataHeader.LayerCount = layerTableData(Eizumenid).Count
        WriteMDT2_LayerTableDataHeader(fHandle, layerTableDataHeader, Marshal.SizeOf(GetType(MDT2_LayerTableDataHeader)), bytes, 0)

        For i = 0 To layerTableData(Eizumenid).Count - 1
            tableData.layerID = layerTableData(Eizumenid)(i).layerID
            tableData.layerNameLength = layerTableData(Eizumenid)(i).layerName.Length * 2
            tableData.layerColor = layerTableData(Eizumenid)(i).layerColor
            If layerTableData(Eizumenid)(i).working = True Then
                tableData.working = 1
            Else
                tableData.working = 0
            End If
            If layerTableData(Eizumenid)(i).show = True Then
                tableData.show = 1
            Else
                tableData.show = 0
            End If
            If layerTableData(Eizumenid)(i).output = True Then
                tableData.output = 1
            Else
                tableData.output = 0
            End If
            tableData.conditionID = layerTableData(Eizumenid)(i).conditionID
            WriteMDT2_LayerTableData(fHandle, tableData, Marshal.SizeOf(GetType(MDT2_LayerTableData)), bytes, 0)

            For forCount = 1 To layerTableData(Eizumenid)(i).layerName.Length
                strText = LSet(Mid(layerTableData(Eizumenid)(i).layerName, forCount, 1), 1)
                WriteBinary(fHandle, Text.Encoding.GetEncoding(932).GetBytes(strText), 2, bytes, 0)
            Next
        Next

        MDT2Save_LayerTableData = True

    End Function

    ''' <summary>
    ''' MDT2 counterpart of MLoadMain: chooses the file name into sLoadFilename and reads nothing.
    ''' </summary>
    Public Function MDT2LoadMain(ByRef File As String) As Boolean
        On Error GoTo ErrorHandler

        MDT2LoadMain = False

        If File = "" Then
            If INIFileData.Other.MDTPath = "" Then
                MDIForm1.ComD1Open.InitialDirectory = My.Application.Info.DirectoryPath
            Else
                MDIForm1.ComD1Open.InitialDirectory = INIFileData.Other.MDTPath
            End If
            MDIForm1.ComD1Open.Title = My.Resources.str1138
            MDIForm1.ComD1Open.Filter = CAMLINK2_Extension_Filter
            MDIForm1.ComD1Open.FileName = ""
            MDIForm1.ComD1Open.CheckFileExists = True
            MDIForm1.ComD1Open.ShowReadOnly = False

            Dim retDlgRes As DialogResult

            retDlgRes = MDIForm1.ComD1Open.ShowDialog
            If OK <> retDlgRes Then
                GoTo ErrorHandler
            End If

            INIFileData.Other.MDTPath = Left(MDIForm1.ComD1Open.FileName, InStrRev(MDIForm1.ComD1Open.FileName, IO.Path.DirectorySeparatorChar) - 1)
            sLoadFilename = MDIForm1.ComD1Open.FileName
        Else
            sLoadFilename = File
        End If

        ChDrive(My.Application.Info.DirectoryPath)
        ChDir(My.Application.Info.DirectoryPath)
        Return True

ErrorHandler:
        ChDrive(My.Application.Info.DirectoryPath)
        ChDir(My.Application.Info.DirectoryPath)
        Exit Function

    End Function

    ''' <summary>
    ''' Loads the MDT2 file named in sLoadFilename; only a file whose first Int32 equals
    ''' MDT2_FileVer1 is accepted. For an existing drawing GerBage/GerBageAfter run first, and an
    ''' existing layer table is copied for undo before UndoSet(2). The section table and data are
    ''' read by MDT2Load_GetHeaderDataList and MDT2LoadData; on failure UndoOnly(2) is called, and
    ''' the message depends on MemCheck.
    ''' </summary>
    Public Sub MDT2Load()
        Dim File As String
        Dim readBuf(3) As Byte
        Dim retInt As Integer
        Dim verCheck As Boolean
        Dim save_Memory As IntPtr
        Dim retSetHeaderDataList As Boolean
        Dim retSetData As Boolean

        On Error GoTo ErrorHandler

        verCheck = False
        MemCheck = False

        File = sLoadFilename
        fHandle = CreateFile(File, -2147483648, 0, 0, OPEN_EXISTING, FILE_ATTRIBUTE_NORMAL, 0)

        '前ヘッダーチェック
        ReadBinary(fHandle, readBuf, 4, bytes, 0)
        retInt = BitConverter.ToInt32(readBuf, 0)

        ' 244 and 290, like any other unknown value, leave verCheck False and the file is
        ' rejected; only the MDT2 version value passes.
        Select Case retInt
            Case 244
                GoTo VerCheckEnd
            Case 290
                GoTo VerCheckEnd
            Case MDT2_FileVer1
                verCheck = True
                GoTo VerCheckEnd
        End Select
VerCheckEnd:

        If verCheck = False Then
            MsgBox(My.Resources.str1140)
            Call fClose(fHandle)
            Exit Sub
        End If

        Call FSeek(IntPtr.Zero)

        If MdtreadMode = True Then
            UNewfig(Eizumenid).EsMDT2FilePath = sLoadFilename
            EDrawObj.Text = EDrawObj.EsMDT2FilePath
        End If

        If Etmemory(Eizumenid).Sog.Equals(IntPtr.Zero) = False Then
            save_Memory = Etmemory(Eizumenid).Som
            Call GerBage()
            Call GerBageAfter(save_Memory)
            NewFigLoad = False
        Else
            NewFigLoad = True
        End If

        ' A result of 0 is the case the code treats as layers already existing, so the current
        ' table is copied to UndoLayerTableData.
        If CheckLayerDataExists(Eizumenid) = 0 Then
            UndoLayerFlag = True
            CopyLayerListData(layerTableData(Eizumenid), UndoLayerTableData)
        Else
            UndoLayerFlag = False
        End If

        Dim UOpeType As Short
        UOpeType = 2
        Call UndoSet(UOpeType)

        '新ヘッダー
        retSetHeaderDataList = MDT2Load_GetHeaderDataList()
        If retSetHeaderDataList = True Then
            retSetData = MDT2LoadData()
        Else
            retSetData = False
        End If
        If retSetData = False Then
            UOpeType = 2
            Call UndoOnly(UOpeType)
            GoTo ErrorHandler
        End If

        Call MDT2LoadAfter()

        Exit Sub
ErrorHandler:
        If MemCheck = True Then
            MsgBox(My.Resources.str1080)
        Else
            MsgBox(My.Resources.str1140)
        End If

        Call fClose(fHandle)
        If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\" + ConvertTempFilename) Then
            System.IO.File.Delete(My.Application.Info.DirectoryPath & "\" + ConvertTempFilename)
        End If

    End Sub

    ''' <summary>
    ''' IDs in the section table: 10, 20, 30 and 40 start sections, and the others only give the
    ''' stored size of a record type.
    ''' </summary>
    Private Const CAMLINK2_Extension As String = "MDT2"
    Private Const CAMLINK2_Extension_Filter As String = "CAMLINK2 (*.MDT2)|*.MDT2"
    Private Const MDT2_FileVer1 As Integer = 1
    Private Const MDT2_NowSaveVer As Integer = 1
    Private Const DataID_DrawingDataHeader As Integer = 10
    Private Const DataID_FigureDataHeader As Integer = 20
    Private Const DataID_GroupData As Integer = 21
    Private Const DataID_MimData As Integer = 22
    Private Const DataID_ElementData As Integer = 23
    Private Const DataID_LayerData As Integer = 24
    Private Const DataID_TextDataHeader As Integer = 30
    Private Const DataID_TextData As Integer = 31
    Private Const DataID_LayerTableDataHeader As Integer = 40
    Private Const DataID_LayerTableData As Integer = 41

    ''' <summary>
    ''' File offset of the drawing-header placeholder, where the final header is written back.
    ''' </summary>
    Private mdt2DataHeaderSetPtr As IntPtr
    ''' <summary>
    ''' Section table written on save and read on load; its entries drive both the section order and
    ''' the read sizes.
    ''' </summary>
    Private HeaderDataList As New List(Of MDT2_DataSize)
    ''' <summary>
    ''' Layer table installed after loading: the existing layers plus the new ones from the file.
    ''' </summary>
    Private tmp_LayerTableData As New List(Of LayerTable)
    ''' <summary>
    ''' Drawing layer IDs created by this load; only layer records with these IDs are copied into
    ''' memory.
    ''' </summary>
    Private newLayerIDList As New List(Of Short)
    ''' <summary>
    ''' Indexed by file layer ID; holds the drawing layer ID it maps to, or −1.
    ''' </summary>
    Private layerIDList() As Short
    ''' <summary>
    ''' Position in the list is the new local group ID, and the value is the file group ID it came
    ''' from.
    ''' </summary>
    Private groupIDList As New List(Of Short)
    ''' <summary>
    ''' TextCount before the texts of this load were appended; added to every loaded TextIndex.
    ''' </summary>
    Private oldTextCount As Integer
    Private tmp_mdt2DataHeader As MDT2_mdt2DataHeader
    Private tmp_figureDataHeader As MDT2_figureDataHeader

    ''' <summary>
    ''' One section-table entry: a record type ID and the byte size of that record in the file.
    ''' </summary>
    Private Structure MDT2_DataSize
        Dim DataTypeID As Integer
        Dim DataSize As Integer
    End Structure

    ''' <summary>
    ''' Fixed part of a layer-table entry. The name follows as layerNameLength bytes in 2-byte
    ''' slots, and the Boolean flags are stored as 0 or 1.
    ''' </summary>
    Public Structure MDT2_LayerTableData
        Dim layerID As Integer
        Dim layerNameLength As Integer
        Dim layerColor As Integer
        Dim working As Integer
        Dim show As Integer
        Dim output As Integer
        Dim conditionID As Integer
    End Structure

    Public Structure MDT2_LayerTableDataHeader
        Dim LayerCount As Integer
    End Structure

    ''' <summary>
    ''' Fixed part of a stored text; TextLength counts bytes (2 per character) of the slots that
    ''' follow.
    ''' </summary>
    Public Structure MDT2_TextData
        Dim TextLength As Integer
        Dim Width As Integer
        Dim Height As Integer
        Dim Angle As Integer
    End Structure

    Public Structure MDT2_TextDataHeader
        Dim TextCount As Integer
    End Structure

    ''' <summary>
    ''' Figure section header. Its addresses are file offsets on disk and are rewritten to memory
    ''' addresses during loading, before MDT2Load_SetTmpFigureDataHeader copies them into Etmemory;
    ''' nextAddress marks the end of the record area.
    ''' </summary>
    Public Structure MDT2_figureDataHeader
        Dim elementStartAddress As IntPtr
        Dim elementEndAddress As IntPtr
        Dim mimStartAddress As IntPtr
        Dim mimEndAddress As IntPtr
        Dim mimCnt As Short
        Dim groupStartAddress As IntPtr
        Dim groupEndAddress As IntPtr
        Dim groupCnt As Short
        Dim layerStartAddress As IntPtr
        Dim layerEndAddress As IntPtr
        Dim layerCnt As Short
        Dim nextAddress As IntPtr
    End Structure

    ''' <summary>
    ''' Drawing header, the first data after the section table. checksum holds the file length at
    ''' save time, and the three start fields locate the figure, text and layer-table sections.
    ''' </summary>
    Public Structure MDT2_mdt2DataHeader
        Dim checksum As Integer
        Dim figureStartAddress As IntPtr
        Dim textStartAddress As IntPtr
        Dim layerTableStartAddress As IntPtr
        Dim scale As Single
        Dim gridShow As Integer
        Dim gridCtl As Integer
        Dim gridSpanX As Single
        Dim gridSpanY As Single
        Dim workShape As Short
        Dim workWidth As Single
        Dim workHeight As Single
        Dim originPositionX As Single
        Dim originPositionY As Single
        Dim tomboRecognition As Integer
        Dim tomboCnt As Short
        Dim tomboShape As Short
        Dim tomboOriginX As Short
        Dim tomboOriginY As Short
    End Structure

    ''' <summary>
    ''' Reads the section table from offset 0: it skips the version value, reads the entry count,
    ''' then each type ID and size. A size larger than the program's structure for that ID rejects
    ''' the file, so later reads never use a length beyond the structure they fill. Smaller sizes
    ''' are accepted and fill only the leading part of a structure.
    ''' </summary>
    Private Function MDT2Load_GetHeaderDataList() As Boolean
        Dim i As Integer
        Dim readByte(3) As Byte
        Dim readInt As Integer
        Dim address As Integer
        Dim tmp_DataSize As MDT2_DataSize


        MDT2Load_GetHeaderDataList = False

        HeaderDataList.Clear()

        Call FSeek(IntPtr.Zero)

        ReadBinary(fHandle, readByte, 4, bytes, 0)
        readInt = BitConverter.ToInt32(readByte, 0)  '古いヘッダー
        ReadBinary(fHandle, readByte, 4, bytes, 0)
        readInt = BitConverter.ToInt32(readByte, 0)  'データ件数

        For i = 0 To readInt - 1
            ReadBinary(fHandle, readByte, 4, bytes, 0)
            address = BitConverter.ToInt32(readByte, 0)
            tmp_DataSize.DataTypeID = address
            ReadBinary(fHandle, readByte, 4, bytes, 0)
            address = BitConverter.ToInt32(readByte, 0)
            tmp_DataSize.DataSize = address
            If address > getStructSizeFromDataID(tmp_DataSize.DataTypeID) Then
                Exit Function
            End If
            HeaderDataList.Add(tmp_DataSize)
        Next

        MDT2Load_GetHeaderDataList = True

    End Function

    ''' <summary>
    ''' Current Marshal size of each record type, the upper bound for a stored size;
    ''' Integer.MaxValue lets entries with unknown IDs pass the check.
    ''' </summary>
    Private Function getStructSizeFromDataID(dataID As Integer) As Integer
        Select Case dataID
            Case DataID_DrawingDataHeader
                getStructSizeFromDataID = Marshal.SizeOf(GetType(MDT2_mdt2DataHeader))
            Case DataID_FigureDataHeader
                getStructSizeFromDataID = Marshal.SizeOf(GetType(MDT2_figureDataHeader))
            Case DataID_GroupData
                getStructSizeFromDataID = Marshal.SizeOf(GetType(M_GroupData))
            Case DataID_MimData
                getStructSizeFromDataID = Marshal.SizeOf(GetType(M_MinData))
            Case DataID_ElementData
                getStructSizeFromDataID = Marshal.SizeOf(GetType(DataElement))
            Case DataID_LayerData
                getStructSizeFromDataID = Marshal.SizeOf(GetType(M_Layer))
            Case DataID_TextDataHeader
                getStructSizeFromDataID = Marshal.SizeOf(GetType(MDT2_TextDataHeader))
            Case DataID_TextData
                getStructSizeFromDataID = Marshal.SizeOf(GetType(MDT2_TextData))
            Case DataID_LayerTableDataHeader
                getStructSizeFromDataID = Marshal.SizeOf(GetType(MDT2_LayerTableDataHeader))
            Case DataID_LayerTableData
                getStructSizeFromDataID = Marshal.SizeOf(GetType(MDT2_LayerTableData))
            Case Else
                getStructSizeFromDataID = Integer.MaxValue
        End Select
    End Function

    ''' <summary>
    ''' Maps an MDT2 file offset to its load address (offset − StartMemory + SetStartMemory) and
    ''' tests that a record of size bytes fits inside [Noa, Bom].
    ''' </summary>
    Private Function IsMDT2RecordInRange(ByVal fileAddress As IntPtr, ByVal size As Integer) As Boolean
        Return IsLoadAddressInRange(fileAddress.Decrement(StartMemory).Increment(SetStartMemory), size)
    End Function

    Private Function IsMDT2LinkInRange(ByVal fileAddress As IntPtr) As Boolean
        Return IntPtr.Equals(fileAddress, IntPtr.Zero) OrElse IsMDT2RecordInRange(fileAddress, 1)
    End Function

    ''' <summary>
    ''' Returns the stored size of the first entry with the given ID, or −1 when the file has none;
    ''' callers treat values below 1 as missing.
    ''' </summary>
    Private Function getDataSizeFromHeaderDataList(dataID As Integer, dataList As List(Of MDT2_DataSize)) As Integer
        Dim i As Integer
        getDataSizeFromHeaderDataList = -1

        For i = 0 To dataList.Count - 1
            If dataList(i).DataTypeID = dataID Then
                getDataSizeFromHeaderDataList = dataList(i).DataSize
                Exit Function
            End If
        Next
    End Function

    ''' <summary>
    ''' Reads sections in dependency order rather than table order. The drawing header is read as
    ''' soon as its entry is met, at the current position directly after the table, where
    ''' MDT2SaveData placed it. The layer table comes next because figure records are remapped
    ''' through layerIDList, then texts because TextIndex is offset by oldTextCount, then the figure
    ''' records. jele3, Etmemory and the layer table are updated only after the figure records load
    ''' without error.
    ''' </summary>
    Private Function MDT2LoadData() As Boolean
        Dim i As Integer
        Dim drawingFlag As Boolean = False
        Dim figureDataFlag As Boolean = False
        Dim textDataFlag As Boolean = False
        Dim layerTableDataFlag As Boolean = False

        MDT2LoadData = False

        For i = 0 To HeaderDataList.Count - 1
            Select Case HeaderDataList(i).DataTypeID
                Case DataID_DrawingDataHeader
                    Call MDT2Load_DrawingData()
                    drawingFlag = True
                Case DataID_FigureDataHeader
                    figureDataFlag = True
                Case DataID_TextDataHeader
                    textDataFlag = True
                Case DataID_LayerTableDataHeader
                    layerTableDataFlag = True
            End Select
        Next

        If layerTableDataFlag = True Then
            Call MDT2Load_LayerTableData()
        End If

        If textDataFlag = True Then
            Call MDT2Load_TextData()
        End If

        If figureDataFlag = True Then
            If MDT2Load_GroupData() = False Then
                GoTo ErrorHandler
            End If
            If MemCheck = True Then
                GoTo ErrorHandler
            End If
        End If

        If drawingFlag = True Then
            Call MDT2Load_SetTmpDrawingDataHeader()
        End If

        If figureDataFlag = True Then
            Call MDT2Load_SetTmpFigureDataHeader()
        End If

        If layerTableDataFlag = True Then
            Call MDT2Load_SetTmpLayerTableData()
        End If

        If NewFigLoad = True Then
            jele3(Eizumenid).First_Read = True
        End If

        MDT2LoadData = True

ErrorHandler:
    End Function

    ''' <summary>
    ''' Reads the drawing header with the stored size into tmp_mdt2DataHeader; its section offsets
    ''' are used by the other loaders.
    ''' </summary>
    Private Function MDT2Load_DrawingData() As Boolean
        Dim retSize As Integer

        MDT2Load_DrawingData = False

        retSize = getDataSizeFromHeaderDataList(DataID_DrawingDataHeader, HeaderDataList)
        If retSize < 1 Then
            Exit Function
        End If

        ReadMDT2_mdt2DataHeader(fHandle, tmp_mdt2DataHeader, retSize, bytes, 0)

        MDT2Load_DrawingData = True
    End Function

    ''' <summary>
    ''' Reads the layer table and builds layerIDList (file ID → drawing ID) and tmp_LayerTableData.
    ''' When the drawing has layers, a file layer whose name matches an existing one reuses its ID;
    ''' others get IDs after the current maximum, are listed in newLayerIDList and are added with
    ''' working False. Example: existing A=0 and B=1 with file B=0 and C=1 give layerIDList(0)=1 and
    ''' layerIDList(1)=2, and C is added as 2. Without layers, file layers are renumbered 0, 1, 2…
    ''' in file order.
    ''' </summary>
    Private Function MDT2Load_LayerTableData() As Boolean
        Dim dataSize As Integer
        Dim tmpLayerTableDataHeader As MDT2_LayerTableDataHeader
        Dim loopCount As Integer
        Dim readLayerTableData As MDT2_LayerTableData
        Dim chengeCount As Integer
        Dim readBuf(1) As Byte
        Dim tmpLayerName As String
        Dim tmpString As String
        Dim tmpLayerData As LayerTable
        Dim tmpLayerTableData As New List(Of LayerTable)
        Dim tmpLayerIDCheck As Short
        Dim tmpNewLayerID As Short

        MDT2Load_LayerTableData = False

        Call FSeek(tmp_mdt2DataHeader.layerTableStartAddress)

        dataSize = getDataSizeFromHeaderDataList(DataID_LayerTableDataHeader, HeaderDataList)
        If dataSize < 1 Then
            Exit Function
        End If

        ReadMDT2_LayerTableDataHeader(fHandle, tmpLayerTableDataHeader, dataSize, bytes, 0)

        tmp_LayerTableData.Clear()
        tmpLayerTableData.Clear()

        dataSize = getDataSizeFromHeaderDataList(DataID_LayerTableData, HeaderDataList)
        If dataSize < 1 Then
            Exit Function
        End If

        loopCount = 0
        While loopCount <= tmpLayerTableDataHeader.LayerCount - 1

            ReadMDT2_LayerTableData(fHandle, readLayerTableData, dataSize, bytes, 0)

            tmpLayerName = ""
            tmpString = ""
            For chengeCount = 1 To readLayerTableData.layerNameLength / 2
                ReadBinary(fHandle, readBuf, 2, bytes, 0)
                tmpString = Text.Encoding.GetEncoding(932).GetString(readBuf).Replace(vbNullChar, "")
                tmpLayerName &= tmpString
            Next

            tmpLayerData.Initialize()
            tmpLayerData.layerID = readLayerTableData.layerID
            tmpLayerData.layerName = tmpLayerName
            tmpLayerData.layerColor = readLayerTableData.layerColor
            If readLayerTableData.working = 0 Then
                tmpLayerData.working = False
            Else
                tmpLayerData.working = True
            End If
            If readLayerTableData.show = 0 Then
                tmpLayerData.show = False
            Else
                tmpLayerData.show = True
            End If
            If readLayerTableData.output = 0 Then
                tmpLayerData.output = False
            Else
                tmpLayerData.output = True
            End If
            tmpLayerData.conditionID = readLayerTableData.conditionID

            tmpLayerTableData.Add(tmpLayerData)

            loopCount += 1
        End While

        ' Sized by the largest file layer ID so it can be indexed directly by file IDs; −1 marks
        ' IDs not present in the file.
        ReDim layerIDList(getMaxLayerIDInLayerTableData(tmpLayerTableData))
        For loopCount = 0 To UBound(layerIDList)
            layerIDList(loopCount) = -1
        Next

        newLayerIDList.Clear()
        If CheckLayerDataExists(Eizumenid) = 0 Then '既にレイヤーが存在する
            tmpNewLayerID = getMaxLayerIDInLayerTableData(layerTableData(Eizumenid)) + 1
            For loopCount = 0 To tmpLayerTableData.Count - 1
                tmpLayerIDCheck = GetLayerIndexFromLayerName(tmpLayerTableData(loopCount).layerName, layerTableData(Eizumenid))
                If tmpLayerIDCheck <> -1 Then
                    layerIDList(tmpLayerTableData(loopCount).layerID) = layerTableData(Eizumenid)(tmpLayerIDCheck).layerID
                Else
                    layerIDList(tmpLayerTableData(loopCount).layerID) = tmpNewLayerID
                    newLayerIDList.Add(tmpNewLayerID)
                    tmpNewLayerID += 1
                End If
            Next

            CopyLayerListData(layerTableData(Eizumenid), tmp_LayerTableData)
            For loopCount = 0 To tmpLayerTableData.Count - 1
                ' Only layers mapped beyond the existing maximum are new, so name-matched layers
                ' are not added twice.
                If layerIDList(tmpLayerTableData(loopCount).layerID) > getMaxLayerIDInLayerTableData(layerTableData(Eizumenid)) Then
                    tmpLayerData = tmpLayerTableData(loopCount)
                    tmpLayerData.working = False
                    tmpLayerData.layerID = layerIDList(tmpLayerTableData(loopCount).layerID)
                    tmp_LayerTableData.Add(tmpLayerData)
                End If
            Next

        Else 'レイヤーは初めて
            tmpNewLayerID = 0
            For loopCount = 0 To tmpLayerTableData.Count - 1
                layerIDList(tmpLayerTableData(loopCount).layerID) = tmpNewLayerID
                newLayerIDList.Add(tmpNewLayerID)
                tmpNewLayerID += 1
                tmpLayerData = tmpLayerTableData(loopCount)
                tmpLayerData.layerID = layerIDList(tmpLayerTableData(loopCount).layerID)
                tmp_LayerTableData.Add(tmpLayerData)
            Next
        End If

        MDT2Load_LayerTableData = True

ErrorHandler:
    End Function

    ''' <summary>
    ''' Appends the file's texts to DxfText after the current entries, keeping the previous
    ''' TextCount in oldTextCount. MDT2Load_GroupData adds that value to every text element's
    ''' TextIndex; for example, with 3 texts already present, file index 1 becomes 4. TextCount is
    ''' then set from the array length.
    ''' </summary>
    Private Function MDT2Load_TextData() As Boolean
        Dim dataSize As Integer
        Dim tmpTextDataHeader As MDT2_TextDataHeader
        Dim loopCount As Integer
        Dim tmpTextData As MDT2_TextData
        Dim tmpText As String
        Dim chengeCount As Integer
        Dim readBuf(1) As Byte

        MDT2Load_TextData = False

        Call FSeek(tmp_mdt2DataHeader.textStartAddress)

        dataSize = getDataSizeFromHeaderDataList(DataID_TextDataHeader, HeaderDataList)
        If dataSize < 1 Then
            Exit Function
        End If

        ReadMDT2_TextDataHeader(fHandle, tmpTextDataHeader, dataSize, bytes, 0)
        dataSize = getDataSizeFromHeaderDataList(DataID_TextData, HeaderDataList)
        If dataSize < 1 Then
            GoTo ErrorHandler
        End If
        oldTextCount = TextCount

        Dim oldTextCtrlCount As Integer

        If TextCount = 0 Then
            oldTextCtrlCount = 0
        Else
            oldTextCtrlCount = UBound(DxfText) + 1
        End If
        For loopCount = 0 To tmpTextDataHeader.TextCount - 1
            ReadMDT2_TextData(fHandle, tmpTextData, dataSize, bytes, 0)

            tmpText = ""
            Dim tmpChengeCharacter As String
            tmpChengeCharacter = ""
            For chengeCount = 1 To tmpTextData.TextLength / 2
                ReadBinary(fHandle, readBuf, 2, bytes, 0)
                tmpChengeCharacter = Text.Encoding.GetEncoding(932).GetString(readBuf).Replace(vbNullChar, "")
                tmpText &= tmpChengeCharacter
            Next

            ReDim Preserve DxfText(oldTextCtrlCount)
            Dim del As M_main.TextDataType
            del.McamText = tmpText
            del.Width = tmpTextData.Width
            del.Height = tmpTextData.Height
            del.angle = tmpTextData.Angle
            DxfText(oldTextCtrlCount) = del
            oldTextCtrlCount += 1
        Next

        If tmpTextDataHeader.TextCount > 0 Then
            TextCount = UBound(DxfText) + 1
        End If

        MDT2Load_TextData = True

ErrorHandler:
    End Function

    ''' <summary>
    ''' Maps a file group ID to a local one by its position in groupIDList, adding it the first time
    ''' it is seen, so every element, mim and group with the same file ID gets the same new ID. File
    ''' group 0 returns −1, meaning it stays group 0. When MdtreadMode is False the list is
    ''' pre-filled with Gid + 1 placeholders, so with Gid 4 the first new file ID becomes 5;
    ''' otherwise one placeholder makes new IDs start at 1.
    ''' </summary>
    Private Function MDT2Load_getSetGroupID(readGroupID As Short) As Short
        Dim i As Integer
        If readGroupID = 0 Then
            MDT2Load_getSetGroupID = -1
            Exit Function
        End If

        If groupIDList.Count = 0 Then groupIDList.Add(-1)

        For i = 0 To groupIDList.Count - 1
            If groupIDList(i) = readGroupID Then
                MDT2Load_getSetGroupID = i
                Exit Function
            End If
        Next

        groupIDList.Add(readGroupID)
        MDT2Load_getSetGroupID = groupIDList.Count - 1
    End Function

    ''' <summary>
    ''' Copies the figure records into free memory at Noa and splices them into the drawing. Each
    ''' stored offset X becomes X − StartMemory + SetStartMemory, and every record and link is
    ''' range-checked first. Elements get layer, group and text-index remapping. Loaded group-0 mims
    ''' are appended to an existing group 0 rather than forming a new group, and the first other
    ''' loaded group is linked after the old last group. tmp_figureDataHeader ends up holding the
    ''' drawing's new heads, tails and next-free address.
    ''' </summary>
    Private Function MDT2Load_GroupData() As Boolean
        Dim dataSize As Integer
        Dim tmpGroupData As M_GroupData
        Dim tmpMinData As M_MinData
        Dim tmpElement As DataElement
        Dim tmpLayer As M_Layer
        Dim setGroupID As Short
        Dim setLinkCopySourceGroupID As Short
        Dim setNowSetMinPtr As IntPtr
        Dim zeroGroupMimData As M_MinData
        Dim intLoop As Integer
        Dim ElementToAddressPtr As IntPtr
        Dim nextAddress As IntPtr
        Dim lastGroupData As M_GroupData
        Dim flagGroupFirst As Boolean
        Dim flagMimFirst As Boolean
        Dim flagLayerFirst As Boolean
        Dim tmpLayerIDCheck As Short

        MDT2Load_GroupData = False

        Call FSeek(tmp_mdt2DataHeader.figureStartAddress)

        dataSize = getDataSizeFromHeaderDataList(DataID_FigureDataHeader, HeaderDataList)
        If dataSize < 1 Then
            Exit Function
        End If

        ReadMDT2_figureDataHeader(fHandle, tmp_figureDataHeader, dataSize, bytes, 0)

        ' The record area starts right after the figure header, which is where MDT2Save_FigureData
        ' mapped memory Som.
        StartMemory = getNowFilePtr()

        If tmp_figureDataHeader.nextAddress.ToInt64() < StartMemory.ToInt64() Then
            Exit Function
        End If

        ' Fit test: the record area spans nextAddress − StartMemory bytes and must fit between Noa
        ' and Bom. The group and mim totals are also capped at 30000, and all three limits report
        ' through MemCheck.
        If Etmemory(Eizumenid).Noa.Increment(tmp_figureDataHeader.nextAddress.Decrement(StartMemory)).CompareTo(Etmemory(Eizumenid).Bom) > 0 Then
            MemCheck = True
            Exit Function
        End If

        If Etmemory(Eizumenid).Gid + tmp_figureDataHeader.groupCnt > 30000 Then
            MemCheck = True
            Exit Function
        End If

        If Etmemory(Eizumenid).cID + tmp_figureDataHeader.mimCnt > 30000 Then
            MemCheck = True
            Exit Function
        End If

        ' Example: with Noa 50000 and StartMemory 192, a record stored at offset 312 is placed at
        ' 50120.
        SetStartMemory = Etmemory(Eizumenid).Noa
        Dim dataSize_Group As Integer
        Dim dataSize_Mim As Integer
        Dim dataSize_Ele As Integer
        Dim dataSize_Layer As Integer
        dataSize_Group = getDataSizeFromHeaderDataList(DataID_GroupData, HeaderDataList)
        dataSize_Mim = getDataSizeFromHeaderDataList(DataID_MimData, HeaderDataList)
        dataSize_Ele = getDataSizeFromHeaderDataList(DataID_ElementData, HeaderDataList)
        dataSize_Layer = getDataSizeFromHeaderDataList(DataID_LayerData, HeaderDataList)

        If dataSize_Group < 1 Or dataSize_Mim < 1 Or dataSize_Ele < 1 Or dataSize_Layer < 1 Then
            GoTo ErrorHandler
        End If

        Dim groupZeroDataFlag As Boolean = False
        Dim groupZeroGroupAddress As IntPtr
        Dim groupZeroGroupData As M_GroupData

        ' The existing last group is kept so that its Lpafter can be pointed at the first loaded
        ' group that is not merged into group 0.
        If Not IntPtr.Equals(Etmemory(Eizumenid).Bog, IntPtr.Zero) Then
            groupZeroGroupAddress = Etmemory(Eizumenid).Bog
            Call GetGroup2(groupZeroGroupData, groupZeroGroupAddress)
            groupZeroDataFlag = True
        End If

        Dim loopCount As Integer

        Dim foundZeroGroup As Boolean = False
        Dim zeroGroupMimAddress As IntPtr = IntPtr.Zero
        ' Finds the first existing group 0 and, below, its last mim. foundZeroGroup is set only
        ' when that group is also the tail; it lets merged group-0 mims and elements still move
        ' the element and mim end pointers.
        Dim dataGroupAddress As IntPtr = Etmemory(Eizumenid).Sog
        While IntPtr.Equals(dataGroupAddress, IntPtr.Zero) = False
            Call GetGroup2(lastGroupData, dataGroupAddress)
            If lastGroupData.uiGroupID = 0 Then
                If IntPtr.Equals(dataGroupAddress, Etmemory(Eizumenid).Bog) Then
                    foundZeroGroup = True
                    tmp_figureDataHeader.groupEndAddress = Etmemory(Eizumenid).Bog
                End If
                Exit While
            End If
            dataGroupAddress = lastGroupData.Lpafter
        End While

        If Not IntPtr.Equals(dataGroupAddress, IntPtr.Zero) Then
            zeroGroupMimAddress = lastGroupData.Lpstart
            For loopCount = 0 To lastGroupData.uiCount - 1
                Call GetMim2(zeroGroupMimData, zeroGroupMimAddress)
                If IntPtr.Equals(zeroGroupMimData.Lpafter, IntPtr.Zero) Then
                    Exit For
                End If
                zeroGroupMimAddress = zeroGroupMimData.Lpafter
            Next
        End If

        Dim elementAddress As IntPtr
        Dim elementAddressReplace As IntPtr
        Dim minAddress As IntPtr
        Dim setFigureGroupStartAddress As IntPtr
        Dim setFigureLayerStartAddress As IntPtr
        Dim flagElementAddressSet As Boolean

        setFigureGroupStartAddress = tmp_figureDataHeader.groupStartAddress
        setFigureLayerStartAddress = tmp_figureDataHeader.layerStartAddress
        flagElementAddressSet = False
        ' Where the drawing already has a chain, its head stays the head; each First flag marks a
        ' chain that will start with the first loaded record.
        If IntPtr.Equals(Etmemory(Eizumenid).Sog, IntPtr.Zero) Then
            flagGroupFirst = True
        Else
            tmp_figureDataHeader.groupStartAddress = Etmemory(Eizumenid).Sog
        End If
        If IntPtr.Equals(Etmemory(Eizumenid).Soc, IntPtr.Zero) Then
            flagMimFirst = True
        Else
            tmp_figureDataHeader.mimStartAddress = Etmemory(Eizumenid).Soc
        End If
        If IntPtr.Equals(Etmemory(Eizumenid).Sol, IntPtr.Zero) Then
            flagLayerFirst = True
        Else
            tmp_figureDataHeader.layerStartAddress = Etmemory(Eizumenid).Sol
        End If
        If NewFigLoad Then
            flagElementAddressSet = True
        Else
            tmp_figureDataHeader.elementStartAddress = Etmemory(Eizumenid).Sof
        End If

        groupIDList.Clear()
        If MdtreadMode = False Then
            For loopCount = 0 To Etmemory(Eizumenid).Gid
                groupIDList.Add(-1)
            Next
        End If


        While IntPtr.Equals(setFigureGroupStartAddress, IntPtr.Zero) = False
            If IsMDT2RecordInRange(setFigureGroupStartAddress, Marshal.SizeOf(GetType(M_GroupData))) = False Then
                GoTo ErrorHandler
            End If
            Call FSeek(setFigureGroupStartAddress)
            Call ReadGroup(fHandle, tmpGroupData, dataSize_Group, bytes, 0)
            If IsMDT2LinkInRange(tmpGroupData.Lpafter) = False Or IsMDT2LinkInRange(tmpGroupData.LpBefore) = False Or IsMDT2LinkInRange(tmpGroupData.Lpstart) = False Then
                GoTo ErrorHandler
            End If

            nextAddress = tmpGroupData.Lpafter
            minAddress = tmpGroupData.Lpstart

            ' A group with a LinkCopySourceGroupID has no mims of its own to load here; only its
            ' group ID and source ID are remapped.
            If tmpGroupData.LinkCopySourceGroupID = 0 Then

                For loopCount = 0 To tmpGroupData.uiCount - 1
                    If IntPtr.Equals(minAddress, IntPtr.Zero) Then
                        Exit For
                    End If
                    If IsMDT2RecordInRange(minAddress, Marshal.SizeOf(GetType(M_MinData))) = False Then
                        GoTo ErrorHandler
                    End If
                    Call FSeek(minAddress)
                    Call ReadMim(fHandle, tmpMinData, dataSize_Mim, bytes, 0)
                    If IsMDT2LinkInRange(tmpMinData.Lpafter) = False Or IsMDT2LinkInRange(tmpMinData.LpBefore) = False Or IsMDT2LinkInRange(tmpMinData.Lpstart) = False Or IsMDT2LinkInRange(tmpMinData.lpLayerNext) = False Or IsMDT2LinkInRange(tmpMinData.lpLayerPrev) = False Then
                        GoTo ErrorHandler
                    End If
                    setNowSetMinPtr = tmpMinData.Lpafter
                    elementAddressReplace = tmpMinData.Lpstart

                    For intLoop = 0 To tmpMinData.uiCount - 1

                        If IntPtr.Equals(elementAddressReplace, IntPtr.Zero) Then
                            Exit For
                        End If

                        If IsMDT2RecordInRange(elementAddressReplace, Marshal.SizeOf(GetType(DataElement))) = False Then
                            GoTo ErrorHandler
                        End If
                        Call FSeek(elementAddressReplace)
                        Call ReadElement(fHandle, tmpElement, dataSize_Ele, bytes, 0)
                        If IsMDT2LinkInRange(tmpElement.Lpafter) = False Or IsMDT2LinkInRange(tmpElement.LpBefore) = False Then
                            GoTo ErrorHandler
                        End If

                        elementAddress = tmpElement.Lpafter
                        If MdtreadMode = False Then
                            Call moveElementData(tmpElement, InsertPointX, InsertPointY)
                        End If

                        If Not IntPtr.Equals(tmpElement.Lpafter, IntPtr.Zero) Then
                            tmpElement.Lpafter = tmpElement.Lpafter.Decrement(StartMemory).Increment(SetStartMemory)
                        End If
                        If Not IntPtr.Equals(tmpElement.LpBefore, IntPtr.Zero) Then
                            tmpElement.LpBefore = tmpElement.LpBefore.Decrement(StartMemory).Increment(SetStartMemory)
                        End If

                        If tmpElement.uiType = 7 Then
                            tmpElement.TextIndex += oldTextCount
                        End If

                        ' The mim later takes the last element's mapped layer ID, and setGroupID
                        ' from the last element decides how the mim and group are placed.
                        tmpLayerIDCheck = layerIDList(tmpElement.uiLayerID)
                        tmpElement.uiLayerID = tmpLayerIDCheck
                        setGroupID = MDT2Load_getSetGroupID(tmpElement.uiGroupID)
                        If setGroupID <> -1 Then
                            tmpElement.uiGroupID = setGroupID
                        End If

                        ElementToAddressPtr = elementAddressReplace.Decrement(StartMemory).Increment(SetStartMemory)
                        Call SetElementWrapper(ElementToAddressPtr, tmpElement)
                        If flagElementAddressSet = True Then
                            tmp_figureDataHeader.elementStartAddress = ElementToAddressPtr
                            flagElementAddressSet = False
                        End If

                        ' End pointers move only for records that keep a mapped group, or when the
                        ' existing group 0 is the tail.
                        If setGroupID <> -1 Or foundZeroGroup = True Then
                            tmp_figureDataHeader.elementEndAddress = ElementToAddressPtr
                        End If

                        elementAddressReplace = elementAddress
                    Next

                    If MdtreadMode = False Then
                        Call moveMimData(tmpMinData, InsertPointX, InsertPointY)
                    End If

                    If Not IntPtr.Equals(tmpMinData.Lpafter, IntPtr.Zero) Then
                        tmpMinData.Lpafter = tmpMinData.Lpafter.Decrement(StartMemory).Increment(SetStartMemory)
                    End If
                    If Not IntPtr.Equals(tmpMinData.LpBefore, IntPtr.Zero) Then
                        tmpMinData.LpBefore = tmpMinData.LpBefore.Decrement(StartMemory).Increment(SetStartMemory)
                    End If
                    If Not IntPtr.Equals(tmpMinData.Lpstart, IntPtr.Zero) Then
                        tmpMinData.Lpstart = tmpMinData.Lpstart.Decrement(StartMemory).Increment(SetStartMemory)
                    End If
                    If Not IntPtr.Equals(tmpMinData.lpLayerNext, IntPtr.Zero) Then
                        tmpMinData.lpLayerNext = tmpMinData.lpLayerNext.Decrement(StartMemory).Increment(SetStartMemory)
                    End If
                    If Not IntPtr.Equals(tmpMinData.lpLayerPrev, IntPtr.Zero) Then
                        tmpMinData.lpLayerPrev = tmpMinData.lpLayerPrev.Decrement(StartMemory).Increment(SetStartMemory)
                    End If

                    tmpMinData.uiLayerID = tmpLayerIDCheck

                    ElementToAddressPtr = minAddress.Decrement(StartMemory).Increment(SetStartMemory)

                    ' A mim with a mapped group keeps its place. A group-0 mim is appended after
                    ' the current tail of the existing group 0, which then becomes this mim.
                    If setGroupID <> -1 Then
                        tmpMinData.uiGroupID = setGroupID
                    ElseIf Not IntPtr.Equals(zeroGroupMimAddress, IntPtr.Zero) Then
                        zeroGroupMimData.Lpafter = ElementToAddressPtr
                        Call SetMimWrapper(zeroGroupMimAddress, zeroGroupMimData)
                        tmpMinData.LpBefore = zeroGroupMimAddress
                        zeroGroupMimAddress = ElementToAddressPtr
                        zeroGroupMimData = tmpMinData
                    End If

                    Call SetMimWrapper(ElementToAddressPtr, tmpMinData)
                    If flagMimFirst = True Then
                        tmp_figureDataHeader.mimStartAddress = ElementToAddressPtr
                        flagMimFirst = False
                    End If

                    If setGroupID <> -1 Or foundZeroGroup = True Then
                        tmp_figureDataHeader.mimEndAddress = ElementToAddressPtr
                    End If

                    minAddress = setNowSetMinPtr

                Next
            Else
                setGroupID = MDT2Load_getSetGroupID(tmpGroupData.uiGroupID)
                setLinkCopySourceGroupID = MDT2Load_getSetGroupID(tmpGroupData.LinkCopySourceGroupID)
                tmpGroupData.LinkCopySourceGroupID = setLinkCopySourceGroupID
            End If

            If MdtreadMode = False Then
                Call moveGroupData(tmpGroupData, InsertPointX, InsertPointY)
            End If

            If Not IntPtr.Equals(tmpGroupData.Lpafter, IntPtr.Zero) Then
                tmpGroupData.Lpafter = tmpGroupData.Lpafter.Decrement(StartMemory).Increment(SetStartMemory)
            End If
            If Not IntPtr.Equals(tmpGroupData.LpBefore, IntPtr.Zero) Then
                tmpGroupData.LpBefore = tmpGroupData.LpBefore.Decrement(StartMemory).Increment(SetStartMemory)
            End If
            If Not IntPtr.Equals(tmpGroupData.Lpstart, IntPtr.Zero) Then
                tmpGroupData.Lpstart = tmpGroupData.Lpstart.Decrement(StartMemory).Increment(SetStartMemory)
            End If


            ElementToAddressPtr = setFigureGroupStartAddress.Decrement(StartMemory).Increment(SetStartMemory)

            ' A group that stays group 0 while an existing group 0 is taking its mims is not
            ' written: its mim count is added to that group, and the loop moves to the next group.
            If setGroupID <> -1 Then
                tmpGroupData.uiGroupID = setGroupID
                If groupZeroDataFlag = True Then
                    groupZeroGroupData.Lpafter = ElementToAddressPtr
                    SetGroupWrapper(groupZeroGroupAddress, groupZeroGroupData)
                    groupZeroDataFlag = False
                End If
            Else
                If Not IntPtr.Equals(zeroGroupMimAddress, IntPtr.Zero) Then
                    lastGroupData.uiCount += tmpGroupData.uiCount
                    SetGroupWrapper(dataGroupAddress, lastGroupData)
                    setFigureGroupStartAddress = nextAddress
                    Continue While
                Else
                    If groupZeroDataFlag Then
                        groupZeroGroupData.Lpafter = ElementToAddressPtr
                        SetGroupWrapper(groupZeroGroupAddress, groupZeroGroupData)
                        groupZeroDataFlag = False
                    End If
                End If
            End If

            SetGroupWrapper(ElementToAddressPtr, tmpGroupData)
            If flagGroupFirst = True Then
                tmp_figureDataHeader.groupStartAddress = ElementToAddressPtr
                flagGroupFirst = False
            End If

            If setGroupID <> -1 Then
                tmp_figureDataHeader.groupEndAddress = ElementToAddressPtr
            End If

            setFigureGroupStartAddress = nextAddress
        End While

        For loopCount = 0 To tmp_figureDataHeader.layerCnt - 1
            If IntPtr.Equals(setFigureLayerStartAddress, IntPtr.Zero) Then
                Exit For
            End If

            If IsMDT2RecordInRange(setFigureLayerStartAddress, Marshal.SizeOf(GetType(M_Layer))) = False Then
                GoTo ErrorHandler
            End If
            Call FSeek(setFigureLayerStartAddress)
            Call ReadLayer(fHandle, tmpLayer, dataSize_Layer, bytes, 0)
            If IsMDT2LinkInRange(tmpLayer.lpNext) = False Or IsMDT2LinkInRange(tmpLayer.lpPrev) = False Or IsMDT2LinkInRange(tmpLayer.lpStart) = False Then
                GoTo ErrorHandler
            End If

            nextAddress = tmpLayer.lpNext
            If Not IntPtr.Equals(tmpLayer.lpNext, IntPtr.Zero) Then
                tmpLayer.lpNext = tmpLayer.lpNext.Decrement(StartMemory).Increment(SetStartMemory)
            End If
            If Not IntPtr.Equals(tmpLayer.lpPrev, IntPtr.Zero) Then
                tmpLayer.lpPrev = tmpLayer.lpPrev.Decrement(StartMemory).Increment(SetStartMemory)
            End If
            If Not IntPtr.Equals(tmpLayer.lpStart, IntPtr.Zero) Then
                tmpLayer.lpStart = tmpLayer.lpStart.Decrement(StartMemory).Increment(SetStartMemory)
            End If
            tmpLayerIDCheck = layerIDList(tmpLayer.layerID)
            tmpLayer.layerID = tmpLayerIDCheck

            ' Layers whose mapped ID is not new already exist in memory, so their records are
            ' skipped.
            If newLayerIDList.FindIndex(Function(findID As Short) findID = tmpLayerIDCheck) = -1 Then
                setFigureLayerStartAddress = nextAddress
                Continue For
            End If
            ElementToAddressPtr = setFigureLayerStartAddress.Decrement(StartMemory).Increment(SetStartMemory)
            Call SetLayerWrapper(ElementToAddressPtr, tmpLayer)
            If flagLayerFirst = True Then
                tmp_figureDataHeader.layerStartAddress = ElementToAddressPtr
                flagLayerFirst = False
            End If

            tmp_figureDataHeader.layerEndAddress = ElementToAddressPtr
            setFigureLayerStartAddress = nextAddress
        Next

        ' The relocated end of the record area becomes the drawing's new Noa in
        ' MDT2Load_SetTmpFigureDataHeader.
        ElementToAddressPtr = tmp_figureDataHeader.nextAddress.Decrement(StartMemory).Increment(SetStartMemory)
        tmp_figureDataHeader.nextAddress = ElementToAddressPtr

        MDT2Load_GroupData = True

ErrorHandler:
    End Function

    ''' <summary>
    ''' View settings from the file are applied only to a drawing that had no groups before loading,
    ''' so loading into an existing drawing keeps its view.
    ''' </summary>
    Private Sub MDT2Load_SetTmpDrawingDataHeader()
        If NewFigLoad = True Then
            jele3(Eizumenid).NowRitu = tmp_mdt2DataHeader.scale
            jele3(Eizumenid).Grid_ONOFF = tmp_mdt2DataHeader.gridShow
            jele3(Eizumenid).Grid_Ctl = tmp_mdt2DataHeader.gridCtl
            jele3(Eizumenid).G_SpanX = tmp_mdt2DataHeader.gridSpanX
            jele3(Eizumenid).G_SpanY = tmp_mdt2DataHeader.gridSpanY
            jele3(Eizumenid).WK_Flag = tmp_mdt2DataHeader.workShape
            jele3(Eizumenid).WK_HL = tmp_mdt2DataHeader.workWidth
            jele3(Eizumenid).WK_VR = tmp_mdt2DataHeader.workHeight
            jele3(Eizumenid).Kitenx = tmp_mdt2DataHeader.originPositionX
            jele3(Eizumenid).Kiteny = tmp_mdt2DataHeader.originPositionY
        End If
    End Sub

    ''' <summary>
    ''' Installs the heads, tails and next-free address computed during loading and adds the loaded
    ''' group and mim counts; LayerCnt becomes the size of the merged layer table.
    ''' </summary>
    Private Sub MDT2Load_SetTmpFigureDataHeader()
        Etmemory(Eizumenid).Sof = tmp_figureDataHeader.elementStartAddress
        Etmemory(Eizumenid).Boe = tmp_figureDataHeader.elementEndAddress
        Etmemory(Eizumenid).Soc = tmp_figureDataHeader.mimStartAddress
        Etmemory(Eizumenid).Boc = tmp_figureDataHeader.mimEndAddress
        Etmemory(Eizumenid).cID += tmp_figureDataHeader.mimCnt
        Etmemory(Eizumenid).Sog = tmp_figureDataHeader.groupStartAddress
        Etmemory(Eizumenid).Bog = tmp_figureDataHeader.groupEndAddress
        Etmemory(Eizumenid).Gid += tmp_figureDataHeader.groupCnt
        Etmemory(Eizumenid).Sol = tmp_figureDataHeader.layerStartAddress
        Etmemory(Eizumenid).Bol = tmp_figureDataHeader.layerEndAddress
        Etmemory(Eizumenid).LayerCnt = tmp_LayerTableData.Count
        Etmemory(Eizumenid).Noa = tmp_figureDataHeader.nextAddress

    End Sub

    ''' <summary>
    ''' Creates the drawing's layer table when none exists (−1), then replaces its contents with the
    ''' merged table.
    ''' </summary>
    Private Sub MDT2Load_SetTmpLayerTableData()
        If CheckLayerDataExists(Eizumenid) = -1 Then
            addLayerTable(Eizumenid)
        End If

        CopyLayerListData(tmp_LayerTableData, layerTableData(Eizumenid))

    End Sub

    ''' <summary>
    ''' Closes the file, runs GerBage/GerBageAfter once more on the changed chains, calls BottanSet
    ''' and clears both relocation bases.
    ''' </summary>
    Private Sub MDT2LoadAfter()
        Dim ads As IntPtr

        fClose(fHandle)

        ads = Etmemory(Eizumenid).Som
        Call GerBage()
        Call GerBageAfter(ads)
        BottanSet()
        StartMemory = IntPtr.Zero
        SetStartMemory = IntPtr.Zero

    End Sub
    ''' <summary>
    ''' Offsets an element by (x, y). Types 3, 4 and 7 move only X1/Y1; every other type also moves
    ''' X2/Y2 and Reserve(0)/Reserve(1).
    ''' </summary>
    Private Sub moveElementData(ByRef data As DataElement, ByRef x As Single, ByRef y As Single)
        If data.uiType = 3 Then
            data.X1 = data.X1 + x
            data.Y1 = data.Y1 + y
        ElseIf data.uiType = 4 Or data.uiType = 7 Then
            data.X1 = data.X1 + x
            data.Y1 = data.Y1 + y
        Else
            data.X1 = data.X1 + x
            data.Y1 = data.Y1 + y
            data.X2 = data.X2 + x
            data.Y2 = data.Y2 + y
            data.Reserve(0) = data.Reserve(0) + x
            data.Reserve(1) = data.Reserve(1) + y
        End If
    End Sub

    ''' <summary>
    ''' Shifts group bounds by (x, y). It does nothing when MdtreadMode is True, so it repeats the
    ''' caller's own test.
    ''' </summary>
    Private Sub moveGroupData(ByRef data As M_GroupData, ByRef x As Single, ByRef y As Single)
        If MdtreadMode = False Then
            data.Bounds.rectLeft = data.Bounds.rectLeft + x
            data.Bounds.Top = data.Bounds.Top + y
            data.Bounds.rectRight = data.Bounds.rectRight + x
            data.Bounds.Bottom = data.Bounds.Bottom + y
        End If
    End Sub

    ''' <summary>
    ''' Same bounds shift for a mim record, also skipped when MdtreadMode is True.
    ''' </summary>
    Private Sub moveMimData(ByRef data As M_MinData, ByRef x As Single, ByRef y As Single)
        If MdtreadMode = False Then
            data.Bounds.rectLeft = data.Bounds.rectLeft + x
            data.Bounds.Top = data.Bounds.Top + y
            data.Bounds.rectRight = data.Bounds.rectRight + x
            data.Bounds.Bottom = data.Bounds.Bottom + y
        End If
    End Sub

#End Region

End Module
