''' <summary>
''' Holds a flat set of independent Boolean, Short, Byte, Single and String values, each kept in a
''' private field and exposed through a Public read/write property that stores and returns the value
''' unchanged. No setter validates, converts or touches any other field, so nothing links one value
''' to another, and callers must keep any relationships among them themselves. The class has no
''' access modifier, so it is Friend and these Public properties are reachable only from the same
''' assembly. As a reference type, every holder of one instance sees changes made by the others.
''' </summary>
Class ClassProperty

    ''' <summary>
    ''' No field is initialized and no constructor is declared, so a new instance starts with False
    ''' in every Boolean, 0 in every numeric field and Nothing in every String until a setter runs.
    ''' </summary>
    Private fPlotFlag As Boolean
    Private fFilePlotFlag As Boolean
    Private iJokenSetValue As Short
    ''' <summary>
    ''' sSendProcess, sTempCutterName and stempPlotterName stay Nothing until assigned, so calling a
    ''' String member such as Length on the matching property before it is set raises
    ''' NullReferenceException.
    ''' </summary>
    Private sSendProcess As String
    Private iTempCondNo As Short
    Private iZaiNo As Short
    Private iAtuNo As Short

    ''' <summary>
    ''' Single fields keep about seven significant digits, so a Double such as 1.23456789 assigned
    ''' through a property reads back as about 1.234568. A value such as 0.1 is stored inexactly, so
    ''' an exact equality test after arithmetic can fail.
    ''' </summary>
    Private rSelAtusa As Single
    Private rSelAtuID As Single
    Private iTempCutterID As Short
    Private rMinimumR As Single
    Private rCheckOffsetX As Single
    Private rCheckOffsetY As Single
    Private iCutterNo As Short
    Private sTempCutterName As String

    Private fStHosei As Boolean
    Private stempPlotterName As String

    Private fSita As Boolean
    ''' <summary>
    ''' The six rDeg and six rsubDeg values are separate scalars rather than an array, so code that
    ''' handles them by number must name each property in turn, and a seventh would need its own
    ''' field and property.
    ''' </summary>
    Private rDeg1 As Single
    Private rDeg2 As Single
    Private rDeg3 As Single
    Private rDeg4 As Single
    Private rDeg5 As Single
    Private rDeg6 As Single
    Private rsubDeg1 As Single
    Private rsubDeg2 As Single
    Private rsubDeg3 As Single
    Private rsubDeg4 As Single
    Private rsubDeg5 As Single
    Private rsubDeg6 As Single

    Private iStPress As Short
    Private iEndID As Short
    Private rEndX As Single
    Private rEndY As Single
    Private fWork As Boolean
    Private fOreCh As Boolean
    Private rOreLen As Single
    Private rTestR As Single
    Private rTestHaba As Single
    Private rTestTakasa As Single
    Private rTestOffX As Single
    Private rTestOffY As Single
    Private iTestZukei As Short

    Private rHighLen As Single
    Private rLowLen As Single
    Private rHighLim As Single
    Private rLowLim As Single
    ''' <summary>
    ''' iTool1 to iTool6 are likewise six separate Short fields, so there is no index or count to
    ''' loop over, and each holds any value from -32768 to 32767 with no check for duplicates across
    ''' the six.
    ''' </summary>
    Private iTool1 As Short
    Private iTool2 As Short
    Private iTool3 As Short
    Private iTool4 As Short
    Private iTool5 As Short
    Private iTool6 As Short

    Private rMinimumDiameter As Single
    ''' <summary>
    ''' rPlusCutTimes is a Byte with range 0 to 255, so assigning 256 or -1 through PlusCutTimes
    ''' raises OverflowException during the conversion, before the setter body runs, and the field
    ''' keeps its old value.
    ''' </summary>
    Private rPlusCutTimes As Byte
    ''' <summary>
    ''' These fields take their range from the declared type, not the prefix: the Short ones accept
    ''' -32768 to 32767, so 40000 overflows, while rmJointL, rmJointH, rmWorkThickness,
    ''' rmFinishOffset and rmHatchSpace are Single.
    ''' </summary>
    Private rmUseOut As Short
    Private rmAdStEnd As Short
    Private rmDrill As Short
    Private rmJointSet As Short
    Private rmJointNum As Short
    Private rmJointL As Single
    Private rmJointH As Single
    Private rmJointPause As Short
    Private rmWorkThickness As Single
    Private rmFinishCut As Short
    Private rmFinishOffset As Single
    Private rmHatching As Short
    Private rmHatchSpace As Single
    Private rmHatchType As Short
    Private rmHatchRemain As Short
    Private rvZdownPos As Single
    Private rvFoldW As Single
    Private rvPos As Short
    Private rvDir As Short

    ''' <summary>
    ''' Each property below follows this same pass-through shape: the getter returns its field and
    ''' the setter assigns Value. A read right after a write therefore returns exactly what was
    ''' written, already converted to the property's type.
    ''' </summary>
    Public Property HighLen() As Single
        Get
            Return rHighLen
        End Get
        Set(ByVal Value As Single)
            rHighLen = Value
        End Set
    End Property
    Public Property HighLim() As Single
        Get
            Return rHighLim
        End Get
        Set(ByVal Value As Single)
            rHighLim = Value
        End Set
    End Property
    Public Property LowLim() As Single
        Get
            Return rLowLim
        End Get
        Set(ByVal Value As Single)
            rLowLim = Value
        End Set
    End Property
    Public Property LowLen() As Single
        Get
            Return rLowLen
        End Get
        Set(ByVal Value As Single)
            rLowLen = Value
        End Set
    End Property
    Public Property MinimumDiameter() As Single
        Get
            Return rMinimumDiameter
        End Get
        Set(ByVal Value As Single)
            rMinimumDiameter = Value
        End Set
    End Property
    ''' <summary>
    ''' Because Value is declared As Byte, any narrowing from Integer or Double happens at the call
    ''' site. For example, 2.5 becomes 2 and 3.5 becomes 4 under banker's rounding.
    ''' </summary>
    Public Property PlusCutTimes() As Byte
        Get
            Return rPlusCutTimes
        End Get
        Set(ByVal Value As Byte)
            rPlusCutTimes = Value
        End Set
    End Property
    Public Property Tool1() As Short
        Get
            Return iTool1
        End Get
        Set(ByVal Value As Short)
            iTool1 = Value
        End Set
    End Property
    Public Property Tool2() As Short
        Get
            Return iTool2
        End Get
        Set(ByVal Value As Short)
            iTool2 = Value
        End Set
    End Property
    Public Property Tool3() As Short
        Get
            Return iTool3
        End Get
        Set(ByVal Value As Short)
            iTool3 = Value
        End Set
    End Property
    Public Property Tool4() As Short
        Get
            Return iTool4
        End Get
        Set(ByVal Value As Short)
            iTool4 = Value
        End Set
    End Property
    Public Property Tool5() As Short
        Get
            Return iTool5
        End Get
        Set(ByVal Value As Short)
            iTool5 = Value
        End Set
    End Property
    Public Property Tool6() As Short
        Get
            Return iTool6
        End Get
        Set(ByVal Value As Short)
            iTool6 = Value
        End Set
    End Property

    ''' <summary>
    ''' subDeg1 to subDeg6 are stored apart from Deg1 to Deg6, so setting one group never changes
    ''' the other.
    ''' </summary>
    Public Property subDeg1() As Single
        Get
            Return rsubDeg1
        End Get
        Set(ByVal Value As Single)
            rsubDeg1 = Value
        End Set
    End Property
    Public Property subDeg2() As Single
        Get
            Return rsubDeg2
        End Get
        Set(ByVal Value As Single)
            rsubDeg2 = Value
        End Set
    End Property
    Public Property subDeg3() As Single
        Get
            Return rsubDeg3
        End Get
        Set(ByVal Value As Single)
            rsubDeg3 = Value
        End Set
    End Property
    Public Property subDeg4() As Single
        Get
            Return rsubDeg4
        End Get
        Set(ByVal Value As Single)
            rsubDeg4 = Value
        End Set
    End Property
    Public Property subDeg5() As Single
        Get
            Return rsubDeg5
        End Get
        Set(ByVal Value As Single)
            rsubDeg5 = Value
        End Set
    End Property
    Public Property subDeg6() As Single
        Get
            Return rsubDeg6
        End Get
        Set(ByVal Value As Single)
            rsubDeg6 = Value
        End Set
    End Property
    Public Property TestZukei() As Short
        Get
            Return iTestZukei
        End Get
        Set(ByVal Value As Short)
            iTestZukei = Value
        End Set
    End Property

    ''' <summary>
    ''' TestR, TestHaba, TestTakasa, TestOffX and TestOffY accept negative and zero values as
    ''' readily as positive ones, because nothing checks them on the way in.
    ''' </summary>
    Public Property TestR() As Single
        Get
            Return rTestR
        End Get
        Set(ByVal Value As Single)
            rTestR = Value
        End Set
    End Property
    Public Property TestHaba() As Single
        Get
            Return rTestHaba
        End Get
        Set(ByVal Value As Single)
            rTestHaba = Value
        End Set
    End Property
    Public Property TestTakasa() As Single
        Get
            Return rTestTakasa
        End Get
        Set(ByVal Value As Single)
            rTestTakasa = Value
        End Set
    End Property
    Public Property TestOffX() As Single
        Get
            Return rTestOffX
        End Get
        Set(ByVal Value As Single)
            rTestOffX = Value
        End Set
    End Property
    Public Property TestOffY() As Single
        Get
            Return rTestOffY
        End Get
        Set(ByVal Value As Single)
            rTestOffY = Value
        End Set
    End Property

    ''' <summary>
    ''' Work, OreCh and Sita are plain Booleans with no link to any Single value, so OreLen keeps
    ''' its stored number whether OreCh is True or False.
    ''' </summary>
    Public Property Work() As Boolean
        Get
            Return fWork
        End Get
        Set(ByVal Value As Boolean)
            fWork = Value
        End Set
    End Property
    Public Property OreCh() As Boolean
        Get
            Return fOreCh
        End Get
        Set(ByVal Value As Boolean)
            fOreCh = Value
        End Set
    End Property
    Public Property OreLen() As Single
        Get
            Return rOreLen
        End Get
        Set(ByVal Value As Single)
            rOreLen = Value
        End Set
    End Property
    Public Property Sita() As Boolean
        Get
            Return fSita
        End Get
        Set(ByVal Value As Boolean)
            fSita = Value
        End Set
    End Property
    Public Property Deg1() As Single
        Get
            Return rDeg1
        End Get
        Set(ByVal Value As Single)
            rDeg1 = Value
        End Set
    End Property
    Public Property Deg2() As Single
        Get
            Return rDeg2
        End Get
        Set(ByVal Value As Single)
            rDeg2 = Value
        End Set
    End Property
    Public Property Deg3() As Single
        Get
            Return rDeg3
        End Get
        Set(ByVal Value As Single)
            rDeg3 = Value
        End Set
    End Property
    Public Property Deg4() As Single
        Get
            Return rDeg4
        End Get
        Set(ByVal Value As Single)
            rDeg4 = Value
        End Set
    End Property
    Public Property Deg5() As Single
        Get
            Return rDeg5
        End Get
        Set(ByVal Value As Single)
            rDeg5 = Value
        End Set
    End Property
    Public Property Deg6() As Single
        Get
            Return rDeg6
        End Get
        Set(ByVal Value As Single)
            rDeg6 = Value
        End Set
    End Property
    ''' <summary>
    ''' StPress and EndID are Short and accept negative values, since the setter stores whatever
    ''' Short it receives.
    ''' </summary>
    Public Property StPress() As Short
        Get
            Return iStPress
        End Get
        Set(ByVal Value As Short)
            iStPress = Value
        End Set
    End Property
    Public Property EndID() As Short
        Get
            Return iEndID
        End Get
        Set(ByVal Value As Short)
            iEndID = Value
        End Set
    End Property
    ''' <summary>
    ''' Visual Basic names are case-insensitive, so a caller writing EndX or EndY binds to Endx and
    ''' Endy.
    ''' </summary>
    Public Property Endx() As Single
        Get
            Return rEndX
        End Get
        Set(ByVal Value As Single)
            rEndX = Value
        End Set
    End Property
    Public Property Endy() As Single
        Get
            Return rEndY
        End Get
        Set(ByVal Value As Single)
            rEndY = Value
        End Set
    End Property
    ''' <summary>
    ''' tempPlotterName resolves from TempPlotterName as well, by the same case-insensitivity.
    ''' Assigning Nothing or an empty string is stored as given.
    ''' </summary>
    Public Property tempPlotterName() As String
        Get
            Return stempPlotterName
        End Get
        Set(ByVal Value As String)
            stempPlotterName = Value
        End Set
    End Property
    Public Property StHosei() As Boolean
        Get
            Return fStHosei
        End Get
        Set(ByVal Value As Boolean)
            fStHosei = Value
        End Set
    End Property
    Public Property TempCutterName() As String
        Get
            Return sTempCutterName
        End Get
        Set(ByVal Value As String)
            sTempCutterName = Value
        End Set
    End Property
    Public Property CutterNo() As Short
        Get
            Return iCutterNo
        End Get
        Set(ByVal Value As Short)
            iCutterNo = Value
        End Set
    End Property
    ''' <summary>
    ''' CheckOffsetX and CheckOffsetY are independent Singles, so updating one leaves the other at
    ''' its previous value.
    ''' </summary>
    Public Property CheckOffsetX() As Single
        Get
            Return rCheckOffsetX
        End Get
        Set(ByVal Value As Single)
            rCheckOffsetX = Value
        End Set
    End Property
    Public Property CheckOffsetY() As Single
        Get
            Return rCheckOffsetY
        End Get
        Set(ByVal Value As Single)
            rCheckOffsetY = Value
        End Set
    End Property
    Public Property MinimumR() As Single
        Get
            Return rMinimumR
        End Get
        Set(ByVal Value As Single)
            rMinimumR = Value
        End Set
    End Property

    Public Property TempCutterID() As Short
        Get
            Return iTempCutterID
        End Get
        Set(ByVal Value As Short)
            iTempCutterID = Value
        End Set
    End Property
    Public Property SelAtusa() As Single
        Get
            Return rSelAtusa
        End Get
        Set(ByVal Value As Single)
            rSelAtusa = Value
        End Set
    End Property
    ''' <summary>
    ''' SelAtuID returns a Single. Assigning it to a Short or Integer variable is a narrowing
    ''' conversion that rounds half to even, so 4.5 becomes 4 and 5.5 becomes 6, and values outside
    ''' the target range raise OverflowException.
    ''' </summary>
    Public Property SelAtuID() As Single
        Get
            Return rSelAtuID
        End Get
        Set(ByVal Value As Single)
            rSelAtuID = Value
        End Set
    End Property
    ''' <summary>
    ''' ZaiNo, AtuNo and TempCondNo are plain Shorts with no bounds. A value that must match an
    ''' entry elsewhere has to be checked by the caller before it is used.
    ''' </summary>
    Public Property ZaiNo() As Short
        Get
            Return iZaiNo
        End Get
        Set(ByVal Value As Short)
            iZaiNo = Value
        End Set
    End Property
    Public Property AtuNo() As Short
        Get
            Return iAtuNo
        End Get
        Set(ByVal Value As Short)
            iAtuNo = Value
        End Set
    End Property
    Public Property TempCondNo() As Short
        Get
            Return iTempCondNo
        End Get
        Set(ByVal Value As Short)
            iTempCondNo = Value
        End Set
    End Property
    Public Property SendProcess() As String
        Get
            Return sSendProcess
        End Get
        Set(ByVal Value As String)
            sSendProcess = Value
        End Set
    End Property
    Public Property JokenSetValue() As Short
        Get
            Return iJokenSetValue
        End Get
        Set(ByVal Value As Short)
            iJokenSetValue = Value
        End Set
    End Property
    ''' <summary>
    ''' FilePlotFlag and PlotFlag are separate Booleans, so setting one does not clear the other,
    ''' and both can be True at the same time.
    ''' </summary>
    Public Property FilePlotFlag() As Boolean
        Get
            Return fFilePlotFlag
        End Get
        Set(ByVal Value As Boolean)
            fFilePlotFlag = Value
        End Set
    End Property
    Public Property PlotFlag() As Boolean
        Get
            Return fPlotFlag
        End Get
        Set(ByVal Value As Boolean)
            fPlotFlag = Value
        End Set
    End Property

    ''' <summary>
    ''' mUseOut, mAdStEnd, mDrill, mJointSet, mFinishCut, mHatching, mHatchType and mHatchRemain are
    ''' Shorts that take any value in the Short range. Code reading them cannot assume they hold
    ''' only 0 or 1.
    ''' </summary>
    Public Property mUseOut() As Short
        Get
            Return rmUseOut
        End Get
        Set(ByVal Value As Short)
            rmUseOut = Value
        End Set
    End Property
    Public Property mAdStEnd() As Short
        Get
            Return rmAdStEnd
        End Get
        Set(ByVal Value As Short)
            rmAdStEnd = Value
        End Set
    End Property
    Public Property mDrill() As Short
        Get
            Return rmDrill
        End Get
        Set(ByVal Value As Short)
            rmDrill = Value
        End Set
    End Property
    Public Property mJointSet() As Short
        Get
            Return rmJointSet
        End Get
        Set(ByVal Value As Short)
            rmJointSet = Value
        End Set
    End Property
    ''' <summary>
    ''' mJointNum accepts zero and negative counts, since the setter stores whatever Short it
    ''' receives.
    ''' </summary>
    Public Property mJointNum() As Short
        Get
            Return rmJointNum
        End Get
        Set(ByVal Value As Short)
            rmJointNum = Value
        End Set
    End Property
    Public Property mJointL() As Single
        Get
            Return rmJointL
        End Get
        Set(ByVal Value As Single)
            rmJointL = Value
        End Set
    End Property
    Public Property mJointH() As Single
        Get
            Return rmJointH
        End Get
        Set(ByVal Value As Single)
            rmJointH = Value
        End Set
    End Property
    Public Property mJointPause() As Short
        Get
            Return rmJointPause
        End Get
        Set(ByVal Value As Short)
            rmJointPause = Value
        End Set
    End Property
    Public Property mFinishCut() As Short
        Get
            Return rmFinishCut
        End Get
        Set(ByVal Value As Short)
            rmFinishCut = Value
        End Set
    End Property
    Public Property mFinishOffset() As Single
        Get
            Return rmFinishOffset
        End Get
        Set(ByVal Value As Single)
            rmFinishOffset = Value
        End Set
    End Property
    Public Property mHatching() As Short
        Get
            Return rmHatching
        End Get
        Set(ByVal Value As Short)
            rmHatching = Value
        End Set
    End Property
    Public Property mHatchSpace() As Single
        Get
            Return rmHatchSpace
        End Get
        Set(ByVal Value As Single)
            rmHatchSpace = Value
        End Set
    End Property
    Public Property mHatchType() As Short
        Get
            Return rmHatchType
        End Get
        Set(ByVal Value As Short)
            rmHatchType = Value
        End Set
    End Property
    Public Property mHatchRemain() As Short
        Get
            Return rmHatchRemain
        End Get
        Set(ByVal Value As Short)
            rmHatchRemain = Value
        End Set
    End Property
    Public Property mWorkThickness() As Single
        Get
            Return rmWorkThickness
        End Get
        Set(ByVal Value As Single)
            rmWorkThickness = Value
        End Set
    End Property

    ''' <summary>
    ''' vZdownPos and vFoldW are Singles, while vPos and vDir are Shorts, so fractional values given
    ''' to vPos or vDir are rounded half to even at the call site before they are stored.
    ''' </summary>
    Public Property vZdownPos() As Single
        Get
            Return rvZdownPos
        End Get
        Set(ByVal Value As Single)
            rvZdownPos = Value
        End Set
    End Property
    Public Property vFoldW() As Single
        Get
            Return rvFoldW
        End Get
        Set(ByVal Value As Single)
            rvFoldW = Value
        End Set
    End Property
    Public Property vPos() As Short
        Get
            Return rvPos
        End Get
        Set(ByVal Value As Short)
            rvPos = Value
        End Set
    End Property
    Public Property vDir() As Short
        Get
            Return rvDir
        End Get
        Set(ByVal Value As Short)
            rvDir = Value
        End Set
    End Property

End Class
