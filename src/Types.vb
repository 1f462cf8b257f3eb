''' <summary>
''' Declares the value types that carry data between this program and a microcontroller: command and
''' reply buffers, a version record, a copy of the controller's non-volatile calibration storage, a
''' bench reading snapshot, a clock value and a per-sample log record. The structures that hold
''' arrays leave them unallocated until their Initialize method runs, so each new write_command_,
''' read_command_ or NVRAM_ needs Initialize before any array is touched. Each VBFixedArray
''' attribute gives the same upper bound that Initialize passes to ReDim, which lets VB file
''' routines such as FileGet and FilePut treat the arrays as fixed-length fields. Version_ is the
''' only structure with formatting logic, turning its fields into a multi-line display string.
''' </summary>
Module Types
    'Type for one byte comm strccuture
    Public Structure write_command_
        Dim w_connection As Byte 'identifes connection/ 134,'V', 'I', 1-5
        Dim w_format As Byte 'idnentifies format of data 1 bye = 'b', or 'B', 2 bytes = 'w', or 'W', 4 bytes = 'd', or 'D'
        Dim w_command As Byte 'command to be executed, 1 byte 'GASXXX.'
        <VBFixedArray(250)> Dim w_param() As Byte 'used for storing w parameters until sent to MCU
        ''' <summary>
        ''' The bound passed to ReDim here must be kept equal to the VBFixedArray bound above so the
        ''' allocated buffer and the declared fixed size agree.
        ''' </summary>
        Sub Initialize()
            ReDim w_param(250)
        End Sub
    End Structure
    'type for one byte comm strccuture
    Public Structure read_command_
        Dim r_connection As Byte 'same as above, r=132
        Dim r_format As Byte 're-format for the R/'r' returns
        Dim r_status As Short 'status of requested commnad
        <VBFixedArray(249)> Dim r_param() As Byte 'Results of the command
        Sub Initialize()
            ReDim r_param(249)
        End Sub
    End Structure
    Public Structure Version_
        Dim Model As String
        Dim Family As Short
        Dim BuildRev As String
        Dim BuildDate As String
        Dim BuildTime As String

        ''' <summary>
        ''' Builds five lines in the order Model, Family, Build Date, Build Time, Build Revision,
        ''' each ended by a bare carriage return rather than CR+LF. Empty text fields, and Nothing
        ''' ones too under VB string comparison, are overwritten with "NA" on this instance itself,
        ''' so a call changes the stored values as well as the output. Str puts a leading space
        ''' before non-negative numbers, so Family 3 shows as "Family:  3".
        ''' </summary>
        Function to_s()
            Dim Display_String As String = ""
            If Model = "" Then Model = "NA"
            If BuildRev = "" Then BuildRev = "NA"
            If BuildDate = "" Then BuildDate = "NA"
            If BuildTime = "" Then BuildTime = "NA"
            Display_String &= "Model: " & Model & vbCr
            Display_String &= "Family: " & Str(Family) & vbCr
            Display_String &= "Build Date: " & BuildDate & vbCr
            Display_String &= "Build Time: " & BuildTime & vbCr
            Display_String &= "Build Revision: " & BuildRev & vbCr
            Return Display_String
        End Function
    End Structure

    ''' <summary>
    ''' Host-side copy of the controller's non-volatile storage, in head fields and board fields;
    ''' each VBFixedArray number is an upper bound, so (8) means nine coefficients and (0) a single
    ''' element.
    ''' </summary>
    Public Structure NVRAM_
        ' these structures are stored in non-volatie RAM in the MCU
        <VBFixedArray(0)> Dim head_MapVersion() As Byte
        <VBFixedArray(0)> Dim head_ID() As Short
        <VBFixedArray(8)> Dim head_HC_Coeff() As Double
        <VBFixedArray(8)> Dim head_CO_Coeff() As Double
        <VBFixedArray(8)> Dim head_CO2_Coeff() As Double
        <VBFixedArray(0)> Dim head_PEF() As Double
        <VBFixedArray(3)> Dim head_RES() As Byte

        <VBFixedArray(0)> Dim board_MapVersion() As Byte
        <VBFixedArray(0)> Dim board_ID() As Integer
        <VBFixedArray(0)> Dim board_ExhDilution() As Double
        <VBFixedArray(4)> Dim board_TagValues() As Double
        <VBFixedArray(3)> Dim board_SpanFactors() As Double
        <VBFixedArray(6)> Dim board_PneumatConst() As Double
        <VBFixedArray(2)> Dim board_PneumatVar() As Double
        <VBFixedArray(3)> Dim board_ConfigVar() As Byte
        'array of board calibration contants
        <VBFixedArray(7)> Dim board_compConsts() As Double
        <VBFixedArray(1)> Dim board_pressConsts() As Double
        <VBFixedArray(5)> Dim board_Xtalk_Coeff() As Double
        <VBFixedArray(2)> Dim board_facCalConsts() As Double
        <VBFixedArray(3)> Dim board_pidParams() As Double
        <VBFixedArray(1)> Dim board_lambdaVars() As Double
        <VBFixedArray(3)> Dim board_factorySpan() As Double

        <VBFixedArray(4)> Dim board_consoleModes() As Byte
        <VBFixedArray(7)> Dim board_dacConfigType() As Byte
        <VBFixedArray(7)> Dim board_dacConfigScale() As Double
        <VBFixedArray(0)> Dim board_filterConfig() As Double

        ''' <summary>
        ''' Allocates every array with the same upper bound as its attribute; a field added or
        ''' resized above needs a matching ReDim here, or it stays Nothing or takes the wrong size.
        ''' </summary>
        Sub Initialize()
            ReDim head_MapVersion(0)
            ReDim head_ID(0)
            ReDim head_HC_Coeff(8)
            ReDim head_CO_Coeff(8)
            ReDim head_CO2_Coeff(8)
            ReDim head_PEF(0)
            ReDim head_RES(3)
            ReDim board_MapVersion(0)
            ReDim board_ID(0)
            ReDim board_ExhDilution(0)
            ReDim board_TagValues(4)
            ReDim board_SpanFactors(3)
            ReDim board_PneumatConst(6)
            ReDim board_PneumatVar(2)
            ReDim board_ConfigVar(3)
            ReDim board_compConsts(7)
            ReDim board_pressConsts(1)
            ReDim board_Xtalk_Coeff(5)
            ReDim board_facCalConsts(2)
            ReDim board_pidParams(3)
            ReDim board_lambdaVars(1)
            ReDim board_factorySpan(3)
            ReDim board_consoleModes(4)
            ReDim board_dacConfigType(7)
            ReDim board_dacConfigScale(7)
            ReDim board_filterConfig(0)
        End Sub

    End Structure
    'Type for reading bench data
    Public Structure Bench_Data_
        ''' <summary>
        ''' Unlike the command and NVRAM structures, this one has no arrays and needs no Initialize
        ''' call; Pre_ fields are Integer values and Dr_ fields are Double values.
        ''' </summary>
        Dim Bench_Num As Short 'ST_Bench.Number

        Dim Pre_REF_Pos As Integer
        Dim Pre_CO2_Pos As Integer
        Dim Pre_CO_Pos As Integer
        Dim Pre_HC_Pos As Integer
        Dim Pre_DET As Integer
        Dim Pre_PCB As Integer
        Dim Pre_GAS As Integer
        Dim Pre_O2 As Integer
        Dim Pre_COOLANT As Integer
        Dim Pre_FLOW As Integer
        Dim Pre_PRESSURE As Integer
        Dim Pre_NOX As Integer
        Dim Pre_REF_Neg As Integer
        Dim Pre_CO2_Neg As Integer
        Dim Pre_CO_Neg As Integer
        Dim Pre_HC_Neg As Integer
        Dim Pre_VREF As Integer

        Dim Dr_HC_Trans As Double
        Dim Dr_CO_Trans As Double
        Dim Dr_CO2_Trans As Double
        Dim Dr_Reference As Double
        Dim Dr_HC_Conc As Double
        Dim Dr_CO_Conc As Double
        Dim Dr_CO2_Conc As Double
        Dim Dr_O2_Sens As Double
        Dim Dr_NOX_Sens As Double
        Dim Dr_HC_Span As Double
        Dim Dr_CO_Span As Double
        Dim Dr_CO2_Span As Double
        Dim Dr_O2_Span As Double
        Dim Dr_NOX_Span As Double
        Dim Dr_Flow As Double
        Dim Dr_Flow_Raw As Double
        Dim Dr_Pressure As Double
        Dim Dr_HC_Tans_Zero As Double
        Dim Dr_CO_Tans_Zero As Double
        Dim Dr_CO2_Tans_Zero As Double
        Dim Dr_NOX_Zero As Double
        Dim Dr_HC_CROSS As Double
        Dim Dr_CO_CROSS As Double
        Dim Dr_CO2_CROSS As Double
        Dim Dr_HC_OLD_CONC As Double
        Dim Dr_CO_OLD_CONC As Double
        Dim Dr_CO2_OLD_CONC As Double
        Dim Dr_HC_COMP As Double
        Dim Dr_CO_COMP As Double
        Dim Dr_CO2_COMP As Double
        Dim Dr_LAMBDA As Double
        Dim Dr_TACH As Double
        Dim Dr_AFR As Double
        Dim Dr_DET_Temp As Double
        Dim Dr_PCB_Temp As Double
        Dim Dr_GAS_Temp As Double
        Dim Dr_HTR_PWM As Double
    End Structure
    Public Structure Coordinates_
        ''' <summary>
        ''' Dim x, y As Integer gives both x and y the Integer type.
        ''' </summary>
        Dim x, y As Integer
    End Structure
    Public Structure RTC_CLOCK_
        Dim RTC_Month As Byte
        Dim RTC_Day As Byte
        ''' <summary>
        ''' RTC_Year is a Short because a Byte tops out at 255 and cannot hold a four-digit year.
        ''' </summary>
        Dim RTC_Year As Short
        Dim RTC_Hour As Byte
        Dim RTC_Minute As Byte
        Dim RTC_Second As Byte
        Dim RTC_AM As Boolean
    End Structure
    Public Structure RecordData
        ''' <summary>
        ''' Every field of a logged sample is a Single, so each record is seven 4-byte values.
        ''' </summary>
        Dim rd_time As Single
        Dim rd_hc As Single
        Dim rd_co As Single
        Dim rd_co2 As Single
        Dim rd_o2 As Single
        Dim rd_nox As Single
        Dim rd_tach As Single
    End Structure
End Module
