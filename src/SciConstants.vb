''' <summary>
''' Defines shared constants: text tags that begin with "//", and integer enums for command codes,
''' pneumatic states, status values, mode flags and NV type and subtype numbers. An enum member with
''' no explicit value takes the previous member's value plus one, so each explicit assignment
''' restarts the count. The command codes mix decimal and hex literals.
''' </summary>
Module SciConstants

    Public Const NV_str_Head_ID As String = "// NV_Head_ID"
    Public Const NV_str_HC_Coeff As String = "// NV_HC_Coeff"
    Public Const NV_str_CO_Coeff As String = "// NV_CO_Coeff"
    Public Const NV_str_CO2_Coeff As String = "// NV_CO2_Coeff"
    Public Const NV_str_PEF As String = "// NV_Pef"
    Public Const NV_str_Board_ID As String = "// NV_Board_ID"
    Public Const NV_str_Exhaust_Dilution As String = "// NV_Exhaust_Dilution"
    Public Const NV_str_Tag_Values As String = "// NV_Tag_Values"
    ''' <summary>
    ''' These two tags have no space after the slashes, unlike the others, so any code comparing
    ''' exact text must keep them as written.
    ''' </summary>
    Public Const NV_str_Span_Factors As String = "//NV_Span_Factors"
    Public Const NV_str_Factory_Span As String = "//NV_Factory_Span"
    Public Const NV_str_Pneumatics_Const As String = "// NV_Pneumatics_Const"
    Public Const NV_str_Pneumatics_Var As String = "// NV_Pneumatics_Var"
    Public Const NV_str_Config As String = "// NV_Config"
    Public Const NV_str_Xtalk_Coeff As String = "// NV_Xtalk_Coeff"
    Public Const NV_str_compConsts As String = "// NV_compConsts"
    Public Const NV_str_PressConsts As String = "// NV_pressConsts"
    Public Const NV_str_factoryCalConsts As String = "// NV_factoryCalConsts"
    Public Const NV_str_pidParams As String = "// NV_pidParams"
    Public Const NV_str_LambdaVars As String = "// NV_lambdaVars"
    Public Const NV_str_consoleModes As String = "// NV_consoleModes"
    Public Const NV_str_Digipots As String = "// NV_Digipots"
    Public Const NV_str_dacType As String = "// NV_DAC_CONFIG_TYPE"
    Public Const NV_str_dacScale As String = "// NV_DAC_CONFIG_SCALE"
    Public Const NV_str_filterConfig As String = "// NV_FILTER_CONFIG"
    Public Const NV_str_checksum As String = "// NV_CHECKSUM"

    ''' <summary>
    ''' Unassigned members count on from the previous value: SysLogger_Broadcast_Cmd is &amp;H104
    ''' (260), and Sciexec_Data_Cmd at &amp;H202 (514) runs up to Sciexec_Poke_Cmd at 524 before
    ''' Sciexec_StartMeasure_Cmd jumps to &amp;H210 (528).
    ''' </summary>
    Public Enum sci_commands_
        SysLogger_InitStatus_Cmd = &H101
        SysLogger_LogError_Cmd = &H102
        SysLogger_ClearError_Cmd = &H103
        SysLogger_Broadcast_Cmd
        SysLogger_Query_Cmd
        SysLogger_DisableBroadcast_Cmd
        Sciexec_Version_Cmd = 5100
        Sciexec_Data_Cmd = &H202
        Sciexec_StartContData_Cmd
        Sciexec_StopContData_Cmd
        Sciexec_Span_Cmd
        Sciexec_ResetSpan_Cmd
        Sciexec_EnableBroadcast_Cmd
        Sciexec_QueryLog_Cmd
        Sciexec_SystemReset_Cmd
        Sciexec_RpmRead_Cmd
        Sciexec_Peek_Cmd
        Sciexec_Poke_Cmd
        Sciexec_StartMeasure_Cmd = &H210
        Sciexec_StopMeasure_Cmd
        AD_InitStatus_Cmd = 5200
        ''' <summary>
        ''' 4689 is decimal and sits below AD_InitStatus_Cmd; AD_StartSending_Cmd is set back to
        ''' 5202, so AD_WriteSource_Cmd becomes 5203.
        ''' </summary>
        AD_StartTPU_Cmd = 4689
        AD_StartSending_Cmd = 5202
        AD_WriteSource_Cmd
        DataPreproc_InitStatus_Cmd = 5300
        DataPreproc_Job_Cmd
        DataPreproc_ReadData_Cmd
        DataPreproc_Ext_Job_Cmd
        DataReduction_InitStatus_Cmd = 5400
        DataReduction_Job_Cmd
        DataReduction_ReadData_Cmd
        DataReduction_UpdateCorrections_Cmd
        DataReduction_Ext_Job_Cmd
        ''' <summary>
        ''' &amp;H506 is 1286, so DataReduction_SetDecay_Cmd is 1287, far from the 5400-based
        ''' members above it.
        ''' </summary>
        DataReduction_ReadDataBlock_Cmd = &H506
        DataReduction_SetDecay_Cmd
        ''' <summary>
        ''' &amp;H157C equals 5500 decimal, giving Console_Mode_Cmd 5501 through
        ''' Console_StopMeasure_Cmd 5505.
        ''' </summary>
        Console_InitStatus_Cmd = &H157C
        Console_Mode_Cmd
        Console_StartPump_Cmd
        Console_StopPump_Cmd
        Console_StartMeasure_Cmd
        Console_StopMeasure_Cmd
        ''' <summary>
        ''' 5701 is also the value Sequencer_Autozero_Cmd gets by counting on from 5700, so both
        ''' names share one integer, and converting 5701 back to a name yields only one of them.
        ''' </summary>
        Console_Zero_Cmd = 5701 'add in
        QSPI_InitStatus_Cmd = 5600
        QSPI_Mode_Cmd
        QSPI_RawData_Cmd
        QSPI_StartButtonData_Cmd
        QSPI_WriteAnnunciators_Cmd
        QSPI_WriteBargraph_Cmd
        QSPI_WriteDACs_Cmd
        QSPI_WriteDisplay_Cmd
        QSPI_WritePneumatics_Cmd
        QSPI_WriteWindow_Cmd
        Sequencer_InitStatus_Cmd = 5700
        Sequencer_Autozero_Cmd
        Sequencer_CustomerSpan_Cmd
        ''' <summary>
        ''' &amp;H804 is 2052, so LeakCheck, HCResidue and O2zero take 2053 to 2055.
        ''' </summary>
        Sequencer_Benchzero_Cmd = &H804
        Sequencer_LeakCheck_Cmd
        Sequencer_HCResidue_Cmd
        Sequencer_O2zero_Cmd
        NVRAM_InitStatus_Cmd = 5800
        NVRAM_ReadWrite_Cmd
        NVRAM_Clock_Cmd
        NVRAM_MapVersion_Cmd
        TempControl_Mode_Cmd = 5900
        TempControl_WriteSetPoint_Cmd
        TempControl_WriteParameters_Cmd
        TempControl_ReadStatistics_Cmd
        Tach_InitStatus_Cmd = 6000
        Tach_StartSending_Cmd
        DAC_InitStatus_Cmd = &HB01
        DAC_Mode_Cmd
        Pneum_InitStatus_Cmd = &HE01
        Pneum_Control_Cmd
        Pneum_GetState_Cmd

        DataCapture_Mode_Cmd = &HF00
        DataCapture_Rewind_Cmd = &HF02
        DataCapture_Erase_Cmd = &HF03
        DataCapture_Read_Cmd = &HF04

        ''' <summary>
        ''' Both printer codes are explicit, so listing Rewind before Read does not change their
        ''' values.
        ''' </summary>
        Printer_Rewind_Cmd = &HD06
        Printer_Read_Data_Cmd = &HD05

    End Enum


    Public Enum Pneum_States_
        PNEUM_OFF = 0
        PNEUM_SAMPLE
        PNEUM_ZERO
        PNEUM_CAL
    End Enum

    ''' <summary>
    ''' STS_ERROR is -1, so the members after it count on as 0, 1 and 2.
    ''' </summary>
    Public Enum Status_States_
        STS_ERROR = -1
        STS_OFF
        STS_ON
        STS_DISABLE
    End Enum

    Public Enum CN_Values_
        ''' <summary>
        ''' CN_SPAN follows as 9.
        ''' </summary>
        CN_ZERO = 8
        CN_SPAN
    End Enum

    Public Enum Mode_Flags_
        MODE_READ = 0
        MODE_WRITE
        MODE_START
        MODE_STOP
    End Enum

    Public Enum NV_Subtype_
        NV_HEAD = &H1I
        NV_BOARD
        NV_HC_COEFF
        NV_CO_COEFF
        NV_CO2_COEFF
        NV_PNEUMATICS_CONST
        NV_PNEUMATICS_VAR
        NV_Tag_Values
        NV_SPAN_FACTORS
        NV_FACTORY_SPAN
        NV_DAC_TYPE
        NV_DAC_SCALE
        NV_NUM_SUBTYPES
    End Enum

    Public Enum NV_Type_
        ''' <summary>
        ''' Counting from 1, NV_FILTER_CONFIG is 22 and NV_NUM_TYPES is 23.
        ''' </summary>
        NV_ID = &H1I
        NV_IR_COEFF
        NV_PNEUMATICS
        NV_O2_COEFF
        NV_NOX_COEFF
        NV_XTALK_COEFF
        NV_FIELD_CAL
        NV_PEF
        NV_EXHAUST_DILUTION
        NV_CONFIG
        NV_COMPENSATION
        NV_PRESSURE_CONSTS
        NV_FACTORY_CAL
        NV_PID_PARAMS
        NV_LAMBDA_VARS
        NV_RTC_READ
        NV_RTC_WRITE
        NV_CONSOLE_MODES
        NV_RESISTOR_VALUES
        NV_RES_WRITE
        NV_DAC_CONFIG
        NV_FILTER_CONFIG
        NV_NUM_TYPES
    End Enum
End Module
