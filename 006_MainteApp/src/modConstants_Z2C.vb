''' <summary>
''' Function-setting parameter numbers of the 72C family, sent as "SP1" &amp; FMT4(number) &amp; code
''' and read as "SP0" &amp; FMT4(number). The numbers the generic splicer page sends as literals
''' (SP10001 arc pause, SP10006 monitor, SP10007 auto start, SP10009 unit, SP10010 heater auto
''' start, SP10011 lamp, SP10012-16 screens, SP10027 buzzer, SP10032 volume, SP10039/43 additional
''' arc, SP10040 post-splice action, SP10370 ECO, SP10403 2nd arc waiting time) are the same
''' items here.
''' </summary>
Partial Module modConstants_Z2C

    Public Enum Z2C_OP_PARAM
        OP_ARC_PAUSE = 1
        OP_SLEEP_TIME_DC = 2
        OP_AUTO_POWER_OFF_TIME_DC = 3
        OP_MONITOR_BRIGHTNESS = 4
        OP_SPEAKER = 5
        OP_MONITOR_POSITION = 6
        OP_AUTO_START = 7
        OP_TEMP_UNIT = 9
        OP_HEATER_AUTO_START = 10
        OP_HAND_LAMP = 11
        OP_SCREEN_TYPE_FIBER_INSERT = 12
        OP_SCREEN_TYPE_PRE_FUSION = 13
        OP_SCREEN_TYPE_ARC = 14
        OP_SCREEN_TYPE_POST_FUSION = 15
        OP_SCREEN_TYPE_LOSS = 16
        OP_BUZZER = 27
        OP_AUDIO_VOLUME = 32
        OP_ARC_ADD = 39
        OP_ARC_ADD_ENT = 43
        OP_REALIINE_AFTER_PAUSE = 44
        OP_EDGE_ANGLE = 45
        OP_EDGE_FIGURE = 46
        OP_SLEEP_TIME_AC = 47
        OP_AUTO_POWER_OFF_TIME_AC = 48
        OP_ECO_MODE = 370
    End Enum


    ''' <summary>The T-72C page sends the same items; the pass/fail and arc test rows are its own.</summary>
    Public Enum T72_OP_PARAM
        OP_ARC_PAUSE = Z2C_OP_PARAM.OP_ARC_PAUSE
        OP_SLEEP_TIME_DC = Z2C_OP_PARAM.OP_SLEEP_TIME_DC
        OP_AUTO_POWER_OFF_TIME_DC = Z2C_OP_PARAM.OP_AUTO_POWER_OFF_TIME_DC
        OP_MONITOR_BRIGHTNESS = Z2C_OP_PARAM.OP_MONITOR_BRIGHTNESS
        OP_SPEAKER = Z2C_OP_PARAM.OP_SPEAKER
        OP_MONITOR_POSITION = Z2C_OP_PARAM.OP_MONITOR_POSITION
        OP_AUTO_START = Z2C_OP_PARAM.OP_AUTO_START
        OP_TEMP_UNIT = Z2C_OP_PARAM.OP_TEMP_UNIT
        OP_HEATER_AUTO_START = Z2C_OP_PARAM.OP_HEATER_AUTO_START
        OP_HAND_LAMP = Z2C_OP_PARAM.OP_HAND_LAMP
        OP_SCREEN_TYPE_FIBER_INSERT = Z2C_OP_PARAM.OP_SCREEN_TYPE_FIBER_INSERT
        OP_SCREEN_TYPE_PRE_FUSION = Z2C_OP_PARAM.OP_SCREEN_TYPE_PRE_FUSION
        OP_SCREEN_TYPE_ARC = Z2C_OP_PARAM.OP_SCREEN_TYPE_ARC
        OP_SCREEN_TYPE_POST_FUSION = Z2C_OP_PARAM.OP_SCREEN_TYPE_POST_FUSION
        OP_SCREEN_TYPE_LOSS = Z2C_OP_PARAM.OP_SCREEN_TYPE_LOSS
        OP_BUZZER = Z2C_OP_PARAM.OP_BUZZER
        OP_AUDIO_VOLUME = Z2C_OP_PARAM.OP_AUDIO_VOLUME
        OP_ARC_ADD = Z2C_OP_PARAM.OP_ARC_ADD
        OP_ARC_ADD_ENT = Z2C_OP_PARAM.OP_ARC_ADD_ENT
        OP_REALIINE_AFTER_PAUSE = Z2C_OP_PARAM.OP_REALIINE_AFTER_PAUSE
        OP_EDGE_ANGLE = Z2C_OP_PARAM.OP_EDGE_ANGLE
        OP_EDGE_FIGURE = Z2C_OP_PARAM.OP_EDGE_FIGURE
        OP_SLEEP_TIME_AC = Z2C_OP_PARAM.OP_SLEEP_TIME_AC
        OP_AUTO_POWER_OFF_TIME_AC = Z2C_OP_PARAM.OP_AUTO_POWER_OFF_TIME_AC
        OP_PASS_FAIL_SW = 49
        OP_PASS_FAIL_THRESHOLD = 50
        OP_PASS_FAIL_EST_LOSS_SW = 51
        OP_ARCTEST_DIALOG_SW = 52
        OP_ECO_MODE = Z2C_OP_PARAM.OP_ECO_MODE
    End Enum


    ''' <summary>
    ''' Row indexes of the T-72C splice program grid, in the CSV item order of uctSplicerSettings_T72.SP_ROW.
    ''' The "Splice Program" header names the column, so its program number row is row 0.
    ''' </summary>
    Public Enum SP_INFO_PROPERTY
        SPLICE_PRG = 0
        PROGRAM_NUMBER = 0
        NAME
        ABB_NAME
        TEMPLATE
        NOTE
        ARC_POWER
        AUTO_POWER
        GAPSET_POSITION
        CLEANING_ARC_TIME
        GAP
        CLEANING_ANGLE_LIMIT
        FIBER_DETECTION
        CORE_ANGLE_LIMIT
        ARC_TIME
        PREFUSE_TIME
        PREFUSE_POWER
        OVERLAP
        FIBER_PULLING
        FIBER_PULLING_START
        FIBER_PULLING_LENGTH
        FIBER_PULLING_SPEED
        ALIGN_METHOD
        AIAS
        NANO_TUNE_SW
        NANO_TUNE_THRESHOLD
        SPLICE_METHOD
        MFD_MISMATCH_COEG
        TARGET_LOSS
        FIBER_CORE_OFFSET_FOR_ATTN
        ATTN_COEF
        WAVELENGTH
        MFD_L
        MFD_R
        EST_LOSS_COEF
        MINIMUM_LOSS
        EST_LOSS_LIMIT
        REARC_TIME
        ESTIMATION_MODE
        REARC_POWER
        PROOF_TEST_SW
        BUBBLE_CHECK_SW
        SECOND_ARC_SW
        _2ND_ARC_TIME
        _2ND_ARC_TIME_ON
        _2ND_ARC_TIME_OFF
        _2ND_ARC_POWER
        _2ND_ARC_WAITING_TIME
    End Enum

    ''' <summary>
    ''' Splice program rows whose ON value unlocks the rows after them: Fiber Pulling (start,
    ''' length, speed) and 2nd. Arc (time, time ON/OFF, power, waiting time).
    ''' </summary>
    Public Enum tmplateList
        FiberPulling = SP_INFO_PROPERTY.FIBER_PULLING
        FiberPullingStart
        FiberPullingLength
        FiberPullingSpeed
        SecondArc = SP_INFO_PROPERTY.SECOND_ARC_SW
        SecondArcTime
        SecondArcTimeOn
        SecondArcTimeOff
        SecondArcPower
        SecondArcWaitingTime
    End Enum

End Module
