' Declares the fixed tables and the constructor for a settings control with three tabs:
' splice-program, heater-program and function settings. The tables take two forms. Some are string
' arrays of row and column names. The others are dictionaries keyed by row name that map to
' combo-box item arrays, value types or numeric format strings, with parallel sets for the
' multi-core, Plus, S4C, Z1CPLUS and T71CPLUS variants. Each is an instance field initializer, so
' every new control builds its own copies in declaration order, after the uctBase constructor and
' before the rest of the constructor body. The dictionaries are filled through From, which calls
' Add, so a repeated key throws ArgumentException while the control is being constructed; this
' includes two different name constants that share one string value. The format strings are
' standard .NET numeric formats: "F2" turns 1.5 into "1.50", "F1" turns 0.24 into "0.2" and "F0"
' turns 185.4 into "185".
Option Explicit On


Partial Public Class uctSplicerSettings
    Inherits uctBase

#Region "Declare"

    ''' <summary>Mainte画面</summary>
    Dim frm As frmMainteApp

    ''' <summary>SpliceProgramの非表示列名リスト</summary>
    Dim invisibleColumnListSpliceProgram As String() = New String() _
        {
            "Min.", _
            "Max."
        }

    ''' <summary>HeaterProgramの非表示列名リスト</summary>
    Dim invisibleColumnListHeaterProgram As String() = New String() _
        {
            "Min.", _
            "Max."
        }

    ''' <summary>Functionの非表示列名リスト</summary>
    Dim invisibleColumnListFunction As String() = New String() {
          }

    ''' <summary>SpliceProgramの非表示行名リスト</summary>
    Dim invisibleRowListSpliceProgram As String() = New String() _
        {
            STAYING_TIME, _
            FIBER_PULLING, _
            SPLICE_SELECT, _
            EST_LOSS_LIMIT, _
            CLV_ANGLE_LIMIT, _
            HDCM, _
            FIBER_DETECTION
        }

    ''' <summary>SpliceProgramの非表示行名リスト</summary>
    Dim invisibleRowListSpliceProgramMulti As String() = New String() _
        {
            STAYING_TIME, _
            FIBER_PULLING, _
            SPLICE_SELECT, _
            ALIGN_METHOD,
            EST_LOSS_LIMIT, _
            CLV_ANGLE_LIMIT, _
            HDCM, _
            FIBER_DETECTION, _
            OFFSET_ERR_LIMIT, _
            IRREGULAR_ERR_LIMIT, _
            GAP_ERR_LIMIT
        }

    ''' <summary>SpliceProgramの非表示行名リストPlus（旧スプライサ）</summary>
    Dim invisibleRowListSpliceProgramPlus As String() = New String() _
        {
            FOCUS_L, _
            FOCUS_R, _
            ADD_ARC_WAITING_TIME
        }

    ''' <summary>SpliceProgramの非表示行名リストPlus（旧スプライサ）2nd放電OFF選択時</summary>
    Dim invisibleRowListSpliceProgramPlus_2ndArcDispOff As String() = New String() _
        {
            FOCUS_L, _
            FOCUS_R, _
            SECOND_ARC, _
            SECOND_ARC_TIME, _
            SECOND_ARC_TIME_ON, _
            SECOND_ARC_TIME_OFF, _
            SECOND_ARC_POWER, _
            SECOND_ARC_WAITING_TIME, _
            ADD_ARC_TIME, _
            ADD_ARC_TIME_ON, _
            ADD_ARC_TIME_OFF, _
            ADD_ARC_POWER, _
            ADD_ARC_WAITING_TIME
        }

    ''' <summary>SpliceProgramの非表示行名リストS4C</summary>
    Dim invisibleRowListSpliceProgramS4C As String() = New String() _
        {
            PREFUSION_TIME, _
            GAP, _
            OVERLAP, _
            REARC_TIME, _
            FIBER_PULLING, _
            FIBER_PULLING_START, _
            FIBER_PULLING_LENGTH, _
            MFD_L, _
            MFD_R, _
            WAVELENGTH, _
            MINIMUM_LOSS
        }

    ''' <summary>SpliceProgramの非表示行名リストZ1CPLUS</summary>
    Dim invisibleRowListSpliceProgramZ1CPlus As String() = New String() _
        {
            TEMPLATE, _
            AUTO_POWER, _
            CLEANING_ARC_TIME, _
            REARC_TIME, _
            SPLICE_METHOD, _
            FOCUS_L, _
            FOCUS_R, _
            FIBER_DETECTION, _
            CLEAVE_ANGLE_LIMIT, _
            CORE_ANGLE_LIMIT, _
            EST_LOSS_LIMIT, _
            FIBER_PULLING, _
            FIBER_PULLING_START, _
            FIBER_PULLING_LENGTH, _
            LOSS_ESTIMATION_MODE, _
            MFD_L, _
            MFD_R, _
            WAVELENGTH, _
            MINIMUM_LOSS, _
            EST_LOSS_COEF, _
            MFD_MISMATCH_COEF
        }

    ''' <summary>HeaterProgramの非表示行名リスト</summary>
    Dim invisibleRowListHeaterProgram As String() = New String() _
        {
            HEAT_UP_TEMP_C, _
            HEATING_DURATION_C
        }

    ''' <summary>Functionの非表示行名リスト</summary>
    Dim invisibleRowListFunction As String() = New String() _
        {
            CAUTION_FOR_ARC_COUNT, _
            WARNING_FOR_ARC_COUNT, _
            LOCK_FUNCTION
        }

    ''' <summary>Functionの非表示行名リストPlus（旧スプライサ）</summary>
    Dim invisibleRowListFunctionPlus_notLogin As String() = New String() _
        {
            ADDITIONAL_ARC, _
            ADDITIONAL_ARC_INPUT, _
            POST_SPLICE_ACTION, _
            OPENING_TITLE1, _
            OPENING_TITLE2, _
            CAUTION_FOR_ARC_COUNT, _
            WARNING_FOR_ARC_COUNT, _
            LOCK_FUNCTION
         }

    ''' <summary>Functionの非表示行名リストS4C</summary>
    Dim invisibleRowListFunctionS4C_notLogin As String() = New String() _
        {
            SLEEP,
            AUTO_POWER_OFF,
             TEMPERATURE_UNIT,
             FIBER_INSERT_SCREEN,
             PRE_FUSION_SCREEN,
             ARC_SCREEN,
             POST_FUSION_SCREEN,
             EST_LOSS_SCREEN,
             LIGHT_FOR_V_GROOVE
        }

    ''' <summary>Functionの非表示行名リストZ1CPLUS</summary>
    Dim invisibleRowListFunctionZ1CPlus As String() = New String() _
        {
            ECO_MODE,
             OPENING_TITLE1,
            OPENING_TITLE2,
             CAUTION_FOR_ARC_COUNT,
            WARNING_FOR_ARC_COUNT,
             LOCK_FUNCTION
        }

    ''' <summary>SpliceProgram ReadOnlyなColumnリスト</summary>
    Dim readOnlyColumnListSpliceProgram As String() = New String() _
        {
            SPLICE_PROGRAM,
            "Unit"
        }


    ''' <summary>Heater ReadOnlyなColumnリスト</summary>
    Dim readOnlyColumnListHeaterProgram As String() = New String() _
        {
            HEATER_PROGRAM,
             "Unit"
        }

    ''' <summary>Function ReadOnlyなColumnリスト</summary>
    Dim readOnlyColumnListFunction As String() = New String() _
        {
             FUNCTION_SETTING
        }

    ''' <summary>SpliceProgramのReadOnlyな行名リスト</summary>
    Dim readOnlyRowListSpliceProgram As String() = New String() _
        {
            PROGRAM_NUMBER
        }

    ''' <summary>SpliceProgramのReadOnlyな行名リストT71CPLUS整列放電追加後</summary>
    Dim readOnlyRowListSpliceProgramT71CPlus As String() = New String() _
        {
            PROGRAM_NUMBER,
            SECOND_ARC,
            SECOND_ARC_TIME,
            SECOND_ARC_TIME_ON,
            SECOND_ARC_TIME_OFF,
            SECOND_ARC_POWER,
            SECOND_ARC_WAITING_TIME,
            ADD_ARC_TIME,
            ADD_ARC_TIME_ON,
            ADD_ARC_TIME_OFF,
            ADD_ARC_POWER,
            ADD_ARC_WAITING_TIME
        }

    ''' <summary>HeaterProgramのReadOnlyな行名リスト</summary>
    Dim readOnlyRowListHeaterProgram As String() = New String() _
        {
            PROGRAM_NUMBER
        }

    ''' <summary>Functionのreadonlyな行リスト</summary>
    Dim readOnlyRowListFunction As String() = New String() _
        {
            SLEEP,
            AUTO_POWER_OFF,
            LANGUAGE,
            DATE_DDMMYYHHMM,
            BRIGHT
        }

    ''' <summary>Functionのreadonlyな行リストPlus（旧スプライサ）</summary>
    Dim readOnlyRowListFunctionPlus As String() = New String() _
        {
            SLEEP,
            AUTO_POWER_OFF,
            LANGUAGE,
            DATE_YYYYMMDDHHMM,
            BRIGHT
        }

    ''' <summary>Splice Program readonly data　key=列名</summary>
    Dim readOnlyDataListSpliceProgram As Dictionary(Of String, String()) = New Dictionary(Of String, String()) From {
        {
            "Data 1", New String() _
                { _
                    PROGRAM_NUMBER,
                    FUSION_TIME,
                    PREFUSION_TIME,
                    ARC_GAP,
                    OVER_LAP,
                    ALIGN_METHOD,
                    SPLICE_ID_NAME
                }
        }
    }

    ''' <summary>Splice Program readonly data　key=列名　多心用</summary>
    Dim readOnlyDataListSpliceProgramMulti As Dictionary(Of String, String()) = New Dictionary(Of String, String()) From {
        {
            "Data 1", New String() _
                { _
                    PROGRAM_NUMBER,
                    FUSION_TIME,
                    PREFUSION_TIME,
                    ARC_GAP,
                    OVER_LAP,
                    ALIGN_METHOD,
                    SPLICE_ID_NAME
                }
        },
        {
            "Data 2", New String() _
                { _
                    PROGRAM_NUMBER,
                    FUSION_TIME,
                    PREFUSION_TIME,
                    ARC_GAP,
                    OVER_LAP,
                    ALIGN_METHOD,
                    SPLICE_ID_NAME
                }
        },
        {
            "Data 3", New String() _
                { _
                    PROGRAM_NUMBER,
                    FUSION_TIME,
                    PREFUSION_TIME,
                    ARC_GAP,
                    OVER_LAP,
                    ALIGN_METHOD,
                    SPLICE_ID_NAME
                }
        }
    }

    ''' <summary>
    ''' Five align-method choices for the base splice program, which comboBoxRowListSpliceProgram
    ''' maps from the ALIGN_METHOD row. This array must stay declared above that dictionary.
    ''' Instance field initializers run top to bottom, so a dictionary built before this field is
    ''' assigned would store Nothing for the row instead of these items.
    ''' </summary>
    Dim comboBoxAlignMethod As String() = New String() _
        {
            ALIGN_METHOD_CORE,
            ALIGN_METHOD_DIAMETER,
            ALIGN_METHOD_AIAS,
            ALIGN_METHOD_ATTN,
            ALIGN_METHOD_ADAPTIVE
        }

    ''' <summary>
    ''' Four align-method choices for the Plus splice program, used for ALIGN_METHOD in
    ''' comboBoxRowListSpliceProgramPlus. Compared with comboBoxAlignMethod, the ATTN entry is
    ''' dropped and ADAPTIVE moves from fifth to second place. The dictionary keeps a reference to
    ''' this same array instance, so changing an element here later also changes what that row maps
    ''' to.
    ''' </summary>
    Dim comboBoxAlignMethodPlus As String() = New String() _
        {
            ALIGN_METHOD_CORE,
            ALIGN_METHOD_ADAPTIVE,
            ALIGN_METHOD_DIAMETER,
            ALIGN_METHOD_AIAS
        }

    ''' <summary>
    ''' Align-method list cut down to core and diameter only, the ALIGN_METHOD choices in
    ''' comboBoxRowListSpliceProgramZ1CPlus. That dictionary has no other entry, so every other
    ''' Z1CPLUS splice row has no combo list of its own.
    ''' </summary>
    Dim comboBoxAlignMethodZ1CPlus As String() = New String() _
        {
            ALIGN_METHOD_CORE,
            ALIGN_METHOD_DIAMETER
        }

    ''' <summary>
    ''' Splice-method choices for the SPLICE_METHOD row of comboBoxRowListSpliceProgramPlus. The
    ''' first item is a string literal rather than a constant. The same literal text ends
    ''' comboBoxDisplayMonitor, but the two are separate entries, so editing one does not change the
    ''' other.
    ''' </summary>
    Dim comboBoxSpliceMethodPlus As String() = New String() _
        {
            "Automatic",
            SPLICE_METHOD_MANUAL
        }


    ''' <summary>
    ''' Loss-estimation choices for LOSS_ESTIMATION_MODE in comboBoxRowListSpliceProgramPlus: the
    ''' HDCM estimating-mode constant first, then the literal "Standard". The literal is the only
    ''' item here not taken from a named constant.
    ''' </summary>
    Dim comboBoxEstimatingModePlus As String() = New String() _
        {
            ESTIMATING_MODE_HDCM,
            "Standard"
        }

    ''' <summary>
    ''' Two wavelength choices, the 1310 constant and then the 1550 constant, for the WAVELENGTH row
    ''' of comboBoxRowListSpliceProgramPlus. This fits WAVELENGTH being typed as String in
    ''' dataTypeRowListSpliceProgramPlus, with an empty entry in the format tables rather than a
    ''' numeric one such as "F2".
    ''' </summary>
    Dim comboBoxWavelengthPlus As String() = New String() _
        {
            WAVELENGTH_1310,
            WAVELENGTH_1550
        }

    ''' <summary>
    ''' Pairs the display-on and display-off constants with on first, the reverse of the order in
    ''' comboBoxONOFF below. Keep the two orders in mind if one list is ever swapped for the other.
    ''' </summary>
    Dim comboBoxDisplayONOFF As String() = New String() _
        {
            DISPLAY_ON,
            DISPLAY_OFF
        }

    ''' <summary>
    ''' Off-then-on choices shared by most two-state rows. In the Plus splice program these are
    ''' AUTO_POWER, FIBER_DETECTION, FIBER_PULLING and SECOND_ARC; in all four Function combo
    ''' dictionaries they are rows such as ARC_PAUSE, AUTO_START and the buzzer rows. Every one of
    ''' those entries holds this one array instance, so a change to its elements reaches all of them
    ''' at once.
    ''' </summary>
    Dim comboBoxONOFF As String() = New String() _
        {
            ONOFF_OFF,
            ONOFF_ON
        }

    ''' <summary>
    ''' Display-monitor choices: front, back, and then the literal "Automatic". The DISPLAY_MONITOR
    ''' row maps to this list in comboBoxRowListFunction, comboBoxRowListFunctionMulti and
    ''' comboBoxRowListFunctionPlus. comboBoxRowListFunctionS4C has no DISPLAY_MONITOR entry at all.
    ''' </summary>
    Dim comboBoxDisplayMonitor As String() = New String() _
        {
            DISPLAY_MONIOTOR_FRONT,
            DISPLAY_MONIOTOR_BACK,
            "Automatic"
        }

    ''' <summary>
    ''' Celsius then Fahrenheit choices for TEMPERATURE_UNIT, which appears in all four Function
    ''' combo dictionaries. invisibleRowListFunctionS4C_notLogin also names the TEMPERATURE_UNIT
    ''' row.
    ''' </summary>
    Dim comboBoxTemperatureUnit As String() = New String() _
        {
            TEMP_UNIT_C,
            TEMP_UNIT_F
        }

    ''' <summary>
    ''' Three screen-layout choices for the five screen rows (fiber insert, pre-fusion, arc,
    ''' post-fusion and estimated loss) in comboBoxRowListFunction, comboBoxRowListFunctionPlus and
    ''' comboBoxRowListFunctionS4C. X_BWSIDE_Y and X_BESIDE_Y are two separate constants, and only
    ''' X_BESIDE_Y is carried into comboBoxXYMulti.
    ''' </summary>
    Dim comboBoxXY As String() = New String() _
        {
            X_OR_Y_ONLY,
            X_BWSIDE_Y,
            X_BESIDE_Y
        }

    ''' <summary>
    ''' Multi-core form of comboBoxXY with X_BWSIDE_Y removed. comboBoxRowListFunctionMulti maps the
    ''' same five screen rows to this list, so there they offer two choices instead of three. Apart
    ''' from this and the dictionary name, comboBoxRowListFunctionMulti has the same entries as
    ''' comboBoxRowListFunction.
    ''' </summary>
    Dim comboBoxXYMulti As String() = New String() _
        {
            X_OR_Y_ONLY,
            X_BESIDE_Y
        }

    ''' <summary>
    ''' Audio volume levels 1 to 4, stored as strings rather than integers, like the items of every
    ''' other combo list here. AUDIO_VOLUME maps to this list in comboBoxRowListFunction,
    ''' comboBoxRowListFunctionMulti and comboBoxRowListFunctionPlus, but has no entry in
    ''' comboBoxRowListFunctionS4C.
    ''' </summary>
    Dim comboBoxAudioVolume As String() = New String() _
        {
            "1",
            "2",
            "3",
            "4"
        }

    ''' <summary>
    ''' Three post-splice action choices for POST_SPLICE_ACTION, mapped in all four Function combo
    ''' dictionaries. The same row name also appears in invisibleRowListFunctionPlus_notLogin, next
    ''' to ADDITIONAL_ARC and ADDITIONAL_ARC_INPUT, which both use comboBoxONOFF.
    ''' </summary>
    Dim comboBoxPostSpliceAction As String() = New String() _
        {
            POST_SPLICE_NONE_OPEN,
            POST_SPLICE_AUTO_OPEN,
            POST_SPLICE_NONE_KEY
        }

    ''' <summary>menuコンボボックス 項目リスト SpliceProgram　key=名前</summary>
    Dim comboBoxRowListSpliceProgram As Dictionary(Of String, String()) = New Dictionary(Of String, String()) From {
        {
            ALIGN_METHOD, _
            comboBoxAlignMethod
        }
    }

    ''' <summary>menuコンボボックス 項目リスト SpliceProgramPlus key=名前</summary>
    Dim comboBoxRowListSpliceProgramPlus As Dictionary(Of String, String()) = New Dictionary(Of String, String()) From {
        {
            ALIGN_METHOD, _
            comboBoxAlignMethodPlus
        },
        {
            AUTO_POWER, _
            comboBoxONOFF
        },
        {
            SPLICE_METHOD, _
            comboBoxSpliceMethodPlus
        },
        {
            FIBER_DETECTION, _
            comboBoxONOFF
        },
        {
            FIBER_PULLING, _
            comboBoxONOFF
        },
        {
         LOSS_ESTIMATION_MODE, _
        comboBoxEstimatingModePlus
        },
        {
            WAVELENGTH, _
            comboBoxWavelengthPlus
        },
       {
            SECOND_ARC, _
            comboBoxONOFF
        }
    }

    ''' <summary>menuコンボボックス 項目リスト SpliceProgramZ1CPlus</summary>
    Dim comboBoxRowListSpliceProgramZ1CPlus As Dictionary(Of String, String()) = New Dictionary(Of String, String()) From {
        {
            ALIGN_METHOD, _
           comboBoxAlignMethodZ1CPlus
        }
    }

    ''' <summary>menuコンボボックス 項目リスト HeaterProgram</summary>
    Dim comboBoxRowListHeaterProgram As New Dictionary(Of String, String())

    ''' <summary>menuコンボボックス 項目リスト Function　key=名前</summary>
    Dim comboBoxRowListFunction As Dictionary(Of String, String()) = New Dictionary(Of String, String()) From {
        {
            ARC_PAUSE, _
            comboBoxONOFF
        },
        {
            DISPLAY_MONITOR, _
            comboBoxDisplayMonitor
        },
         {
            AUTO_START, _
            comboBoxONOFF
        },
         {
            TEMPERATURE_UNIT, _
            comboBoxTemperatureUnit
        },
        {
            HEATER_AUTO_START, _
            comboBoxONOFF
        },
        {
            LIGHT_FOR_V_GROOVE, _
            comboBoxONOFF
        },
        {
            FIBER_INSERT_SCREEN, _
            comboBoxXY
        },
        {
            PRE_FUSION_SCREEN, _
            comboBoxXY
        },
        {
            ARC_SCREEN, _
            comboBoxXY
        },
        {
            POST_FUSION_SCREEN, _
            comboBoxXY
        },
        {
            EST_LOSS_SCREEN, _
            comboBoxXY
        },
        {
            BUZZER_KEY, _
            comboBoxONOFF
        },
        {
            BUZZER_STOP, _
            comboBoxONOFF
        },
        {
            BUZZER_ERROR, _
            comboBoxONOFF
        },
        {
            AUDIO_VOLUME, _
            comboBoxAudioVolume
        },
        {
            POST_SPLICE_ACTION, _
            comboBoxPostSpliceAction
        },
        {
            ADDITIONAL_ARC, _
            comboBoxONOFF
        },
        {
            ADDITIONAL_ARC_INPUT, _
            comboBoxONOFF
        },
        {
            CONDITION_AUTO_CHANGE, _
            comboBoxONOFF
        },
        {
            CLAMP, _
            comboBoxONOFF
        }
    }

    ''' <summary>menuコンボボックス 項目リスト Function　key=名前 (MULTI)</summary>
    Dim comboBoxRowListFunctionMulti As Dictionary(Of String, String()) = New Dictionary(Of String, String()) From {
        {
            ARC_PAUSE, _
            comboBoxONOFF
        },
        {
            DISPLAY_MONITOR, _
            comboBoxDisplayMonitor
        },
         {
            AUTO_START, _
            comboBoxONOFF
        },
         {
            TEMPERATURE_UNIT, _
            comboBoxTemperatureUnit
        },
        {
            HEATER_AUTO_START, _
            comboBoxONOFF
        },
        {
            LIGHT_FOR_V_GROOVE, _
            comboBoxONOFF
        },
        {
            FIBER_INSERT_SCREEN, _
            comboBoxXYMulti
        },
        {
            PRE_FUSION_SCREEN, _
            comboBoxXYMulti
        },
        {
            ARC_SCREEN, _
            comboBoxXYMulti
        },
        {
            POST_FUSION_SCREEN, _
            comboBoxXYMulti
        },
        {
            EST_LOSS_SCREEN, _
            comboBoxXYMulti
        },
        {
            BUZZER_KEY, _
            comboBoxONOFF
        },
        {
            BUZZER_STOP, _
            comboBoxONOFF
        },
        {
            BUZZER_ERROR, _
            comboBoxONOFF
        },
        {
            AUDIO_VOLUME, _
            comboBoxAudioVolume
        },
        {
            POST_SPLICE_ACTION, _
            comboBoxPostSpliceAction
        },
        {
            ADDITIONAL_ARC, _
            comboBoxONOFF
        },
        {
            ADDITIONAL_ARC_INPUT, _
            comboBoxONOFF
        },
        {
            CONDITION_AUTO_CHANGE, _
            comboBoxONOFF
        },
        {
            CLAMP, _
            comboBoxONOFF
        }
    }

    ''' <summary>menuコンボボックス 項目リスト Function　key=名前</summary>
    Dim comboBoxRowListFunctionPlus As Dictionary(Of String, String()) = New Dictionary(Of String, String()) From {
        {
            ARC_PAUSE, _
            comboBoxONOFF
        },
       {
            AUTO_START, _
            comboBoxONOFF
        },
        {
            HEATER_AUTO_START,
            comboBoxONOFF
        },
        {
            DISPLAY_MONITOR, _
            comboBoxDisplayMonitor
        },
         {
           ECO_MODE,
            comboBoxONOFF
        },
         {
            TEMPERATURE_UNIT, _
            comboBoxTemperatureUnit
        },
        {
            FIBER_INSERT_SCREEN, _
            comboBoxXY
        },
        {
            PRE_FUSION_SCREEN, _
            comboBoxXY
        },
        {
            ARC_SCREEN, _
            comboBoxXY
        },
        {
            POST_FUSION_SCREEN, _
            comboBoxXY
        },
        {
            EST_LOSS_SCREEN, _
            comboBoxXY
        },
        {
            BUZZER_KEY, _
            comboBoxONOFF
        },
        {
            BUZZER_STOP, _
            comboBoxONOFF
        },
        {
            BUZZER_ERROR, _
            comboBoxONOFF
        },
        {
            AUDIO_VOLUME, _
            comboBoxAudioVolume
        },
       {
            LIGHT_FOR_V_GROOVE, _
            comboBoxONOFF
        },
        {
            ADDITIONAL_ARC, _
            comboBoxONOFF
        },
        {
            ADDITIONAL_ARC_INPUT, _
            comboBoxONOFF
        },
        {
            POST_SPLICE_ACTION, _
            comboBoxPostSpliceAction
        }
    }

    ''' <summary>menuコンボボックス 項目リスト Function　key=名前</summary>
    Dim comboBoxRowListFunctionS4C As Dictionary(Of String, String()) = New Dictionary(Of String, String()) From {
        {
            ARC_PAUSE, _
            comboBoxONOFF
        },
       {
            AUTO_START, _
            comboBoxONOFF
        },
        {
            HEATER_AUTO_START,
            comboBoxONOFF
        },
        {
            ECO_MODE,
            comboBoxONOFF
        },
         {
            TEMPERATURE_UNIT, _
            comboBoxTemperatureUnit
        },
        {
            FIBER_INSERT_SCREEN, _
            comboBoxXY
        },
        {
            PRE_FUSION_SCREEN, _
            comboBoxXY
        },
        {
            ARC_SCREEN, _
            comboBoxXY
        },
        {
            POST_FUSION_SCREEN, _
            comboBoxXY
        },
        {
            EST_LOSS_SCREEN, _
            comboBoxXY
        },
        {
            BUZZER_KEY, _
            comboBoxONOFF
        },
        {
            BUZZER_STOP, _
            comboBoxONOFF
        },
        {
            BUZZER_ERROR, _
            comboBoxONOFF
        },
       {
            LIGHT_FOR_V_GROOVE, _
            comboBoxONOFF
        },
        {
            ADDITIONAL_ARC, _
            comboBoxONOFF
        },
        {
            ADDITIONAL_ARC_INPUT, _
            comboBoxONOFF
        },
        {
            POST_SPLICE_ACTION, _
            comboBoxPostSpliceAction
        }
    }

    ''' <summary>SpliceProgramのデータ型リスト key=名称</summary>
    Dim dataTypeRowListSpliceProgram As Dictionary(Of String, Type) = New Dictionary(Of String, Type) From {
        {
            FUSION_TIME, GetType(Double)
        },
        {
            PREFUSION_TIME, GetType(Double)
        },
        {
           ARC_GAP, GetType(Double)
        },
       {
           OVER_LAP, GetType(Double)
        },
        {
           ARC_POWER, GetType(String)
        },
        {
          ARC_CENTER, GetType(String)
        },
        {
          ALIGN_METHOD, GetType(String)
        },
        {
          SPLICE_ID_NAME, GetType(String)
        }
    }

    ''' <summary>SpliceProgramのデータ型リスト key=名称</summary>
    Dim dataTypeRowListSpliceProgramPlus As Dictionary(Of String, Type) = New Dictionary(Of String, Type) From {
        {
            NAME_NAME,
            GetType(String)
        },
        {
            TEMPLATE,
            GetType(String)
        },
        {
          ALIGN_METHOD, GetType(String)
        },
        {
          AUTO_POWER, GetType(String)
        },
        {
            ARC_TIME,
            GetType(Double)
        },
        {
            PREFUSION_TIME,
            GetType(Double)
        },
        {
           GAP,
           GetType(Double)
        },
       {
           OVERLAP,
           GetType(Double)
        },
        {
           ARC_POWER,
           GetType(String)
        },
        {
          GAPSET_POSITION,
          GetType(String)
        },
        {
            CLEANING_ARC_TIME,
            GetType(Double)
        },
        {
            REARC_TIME,
            GetType(Double)
        },
         {
          SPLICE_METHOD,
          GetType(String)
        },
         {
          FOCUS_L,
          GetType(Double)
        },
         {
          FOCUS_R,
          GetType(Double)
        },
         {
          FIBER_DETECTION,
          GetType(String)
        },
         {
          CLEAVE_ANGLE_LIMIT,
          GetType(Double)
        },
         {
          CORE_ANGLE_LIMIT,
          GetType(Double)
        },
         {
          EST_LOSS_LIMIT,
          GetType(Double)
        },
         {
          FIBER_PULLING,
          GetType(String)
        },
         {
          FIBER_PULLING_START,
         GetType(Double)
        },
         {
          FIBER_PULLING_LENGTH,
         GetType(Double)
        },
         {
          LOSS_ESTIMATION_MODE,
          GetType(String)
        },
         {
          MFD_L,
         GetType(Double)
        },
         {
          MFD_R,
         GetType(Double)
        },
         {
          WAVELENGTH,
          GetType(String)
        },
         {
          MINIMUM_LOSS,
         GetType(Double)
        },
         {
          EST_LOSS_COEF,
         GetType(Double)
        },
         {
          MFD_MISMATCH_COEF,
         GetType(Double)
        },
        {
          TARGET_LOSS,
            GetType(Double)
        },
        {
          ATTN_COEF,
            GetType(Double)
        },
        {
          SECOND_ARC,
          GetType(String)
        },
        {
          SECOND_ARC_TIME,
           GetType(Double)
        },
        {
          SECOND_ARC_TIME_ON,
            GetType(Double)
        },
        {
          SECOND_ARC_TIME_OFF,
            GetType(Double)
        },
        {
          SECOND_ARC_POWER,
            GetType(String)
        },
        {
          SECOND_ARC_WAITING_TIME,
            GetType(Int32)
        },
        {
          ADD_ARC_TIME,
           GetType(Double)
        },
        {
          ADD_ARC_TIME_ON,
            GetType(Double)
        },
        {
          ADD_ARC_TIME_OFF,
            GetType(Double)
        },
        {
          ADD_ARC_POWER,
             GetType(String)
        },
        {
          ADD_ARC_WAITING_TIME,
               GetType(Int32)
        }
    }

    ''' <summary>HeaterProgramのデータ型リスト key=名称</summary>
    Dim dataTypeRowListHeaterProgram As Dictionary(Of String, Type) = New Dictionary(Of String, Type) From {
        {
            HEAT_UP_TEMP_A,
            GetType(Double)
        },
        {
            HEATING_DURATION_A,
            GetType(Double)
        },
        {
            HEAT_UP_TEMP_B,
            GetType(Double)
        },
        {
            HEATING_DURATION_B,
            GetType(Double)
        },
        {
            HEAT_UP_TEMP_C,
            GetType(Double)
        },
        {
            HEATING_DURATION_C,
            GetType(Double)
        },
        {
            FINISH_TEMP,
            GetType(Double)
        },
        {
            SLEEVE_ID_NAME,
            GetType(String)
        },
        {
            HEATER_ID_NAME,
            GetType(String)
        }
    }

    ''' <summary>SpliceProgramのフォーマット I/Fから取得した値を表示形式に変換するための </summary>
    Dim formatRowListSpliceProgram As Dictionary(Of String, String) = New Dictionary(Of String, String) From {
        {
            FUSION_TIME,
            "F2"
        },
        {
            PREFUSION_TIME,
            "F2"
        },
       {
           ARC_GAP,
           "F2"
        },
       {
           OVER_LAP,
           "F2"
        },
         {
           ARC_POWER,
           ""
        },
         {
           ARC_CENTER,
           ""
        },
        {
          ALIGN_METHOD,
          ""
        },
        {
          SPLICE_ID_NAME,
          ""
        }
    }

    ''' <summary>SpliceProgramのフォーマット I/Fから取得した値を表示形式に変換するための </summary>
    Dim formatRowListSpliceProgramPlus As Dictionary(Of String, String) = New Dictionary(Of String, String) From {
        {
            NAME_NAME,
            ""
        },
       {
            TEMPLATE,
            ""
        },
        {
          ALIGN_METHOD,
          ""
        },
         {
          AUTO_POWER,
          ""
        },
        {
            ARC_TIME,
            "F2"
        },
        {
            PREFUSION_TIME,
            "F2"
        },
       {
           GAP,
           "F2"
        },
       {
           OVERLAP,
           "F2"
        },
         {
           ARC_POWER,
           ""
        },
         {
           GAPSET_POSITION,
           ""
        },
        {
            CLEANING_ARC_TIME,
            "F2"
        },
        {
            REARC_TIME,
            "F2"
        },
        {
          SPLICE_METHOD,
         ""
        },
        {
          FOCUS_L,
         "F2"
        },
        {
          FOCUS_R,
         "F2"
        },
        {
          FIBER_DETECTION,
         ""
        },
        {
          CLEAVE_ANGLE_LIMIT,
           "F2"
        },
        {
          CORE_ANGLE_LIMIT,
           "F2"
        },
        {
          EST_LOSS_LIMIT,
           "F2"
        },
        {
          FIBER_PULLING,
         ""
        },
        {
          FIBER_PULLING_START,
           "F2"
        },
        {
          FIBER_PULLING_LENGTH,
           "F2"
        },
        {
          LOSS_ESTIMATION_MODE,
         ""
        },
        {
          MFD_L,
           "F2"
        },
        {
          MFD_R,
           "F2"
        },
        {
          WAVELENGTH,
         ""
        },
        {
          MINIMUM_LOSS,
           "F2"
        },
         {
          EST_LOSS_COEF,
           "F2"
        },
         {
          MFD_MISMATCH_COEF,
           "F2"
        },
        {
          TARGET_LOSS,
            "F1"
        },
        {
          ATTN_COEF,
            "F2"
        },
        {
          SECOND_ARC,
          ""
        },
        {
          SECOND_ARC_TIME,
           "F2"
        },
        {
          SECOND_ARC_TIME_ON,
            "F2"
        },
        {
          SECOND_ARC_TIME_OFF,
            "F2"
        },
        {
          SECOND_ARC_POWER,
            ""
        },
        {
          SECOND_ARC_WAITING_TIME,
            "F0"
        },
        {
          ADD_ARC_TIME,
           "F2"
        },
        {
          ADD_ARC_TIME_ON,
            "F2"
        },
        {
          ADD_ARC_TIME_OFF,
            "F2"
        },
        {
          ADD_ARC_POWER,
             ""
        },
        {
          ADD_ARC_WAITING_TIME,
             "F0"
        }
    }

    ''' <summary>SpliceProgramのフォーマット I/Fから取得した値を表示形式に変換するための </summary>
    Dim formatRowListSpliceProgramPlusS4C As Dictionary(Of String, String) = New Dictionary(Of String, String) From {
        {
            NAME_NAME,
            ""
        },
              {
            TEMPLATE,
            ""
        },
        {
            ARC_TIME,
            "F2"
        },
        {
            PREFUSION_TIME,
            "F2"
        },
       {
           GAP,
           "F2"
        },
       {
           OVERLAP,
           "F2"
        },
         {
           ARC_POWER,
           ""
        },
         {
           GAPSET_POSITION,
           ""
        },
        {
            CLEANING_ARC_TIME,
            "F2"
        },
        {
            REARC_TIME,
            "F2"
        },
        {
          CLEAVE_ANGLE_LIMIT,
           "F2"
        },
        {
          EST_LOSS_LIMIT,
           "F2"
        },
        {
          FIBER_PULLING,
         ""
        },
        {
          FIBER_PULLING_START,
           "F2"
        },
        {
          FIBER_PULLING_LENGTH,
           "F2"
        },
          {
          FIBER_PULLING_SPEED,
           "F2"
        },
        {
          MFD_L,
           "F2"
        },
        {
          MFD_R,
           "F2"
        },
        {
          WAVELENGTH,
         ""
        },
        {
          MINIMUM_LOSS,
           "F2"
        }
    }

    ''' <summary>HeaterProgramのフォーマット I/Fから取得した値を表示形式に変換するための </summary>
    Dim formatRowListHeaterProgram As Dictionary(Of String, String) = New Dictionary(Of String, String) From {
        {
            HEAT_UP_TEMP_A,
            "F0"
        },
        {
            HEATING_DURATION_A,
            "F0"
        },
        {
            HEAT_UP_TEMP_B,
            "F0"
        },
        {
            HEATING_DURATION_B,
            "F0"
        },
        {
            HEAT_UP_TEMP_C,
            "F0"
        },
        {
            HEATING_DURATION_C,
            "F0"
        },
        {
            FINISH_TEMP,
            "F0"
        },
        {
            SLEEVE_ID_NAME,
            ""
        },
        {
            HEATER_ID_NAME,
            ""
        }
    }
    ''' <summary>splicer種類ロジック</summary>
    Dim fusionSplicerTypeLogic As clsFusionSplicerTypeLogic = New clsFusionSplicerTypeLogic

    ''' <summary>Splicerが多心対応かを表すフラグ</summary>
    Dim isMultiCore As Boolean = False

    ''' <summary>
    ''' Starts False on every new control. The constructor below does not touch this field or the
    ''' two after it, so their values stay at these defaults until other code changes them.
    ''' </summary>
    Dim isMgrLogin As Boolean = False
    ''' <summary>
    ''' Starts False. A related table differs by ten entries: invisibleRowListSpliceProgramPlus
    ''' holds 3 names (FOCUS_L, FOCUS_R, ADD_ARC_WAITING_TIME), while
    ''' invisibleRowListSpliceProgramPlus_2ndArcDispOff holds those 3 plus SECOND_ARC, the five
    ''' SECOND_ARC timing and power rows and four more ADD_ARC rows, 13 in all.
    ''' </summary>
    Dim is2ndArcDisp As Boolean = False
    ''' <summary>
    ''' The only Boolean field in these declarations that starts True. In a related table,
    ''' invisibleRowListSpliceProgramMulti hides ALIGN_METHOD while invisibleRowListSpliceProgram
    ''' does not: the multi list has 11 names, the 7 of the base list plus ALIGN_METHOD and three
    ''' error-limit rows.
    ''' </summary>
    Dim isAlignMethodDisp As Boolean = True

#End Region

    ''' <summary>
    ''' Takes the owning maintenance form. InitializeComponent has to run first because it creates
    ''' tabSplicerSettings, cmiOutputCsv and cmiCopy; any of the later statements placed before it
    ''' would throw NullReferenceException. All field tables above are already built when this body
    ''' starts.
    ''' </summary>
    Public Sub New(_frm As frmMainteApp)
        InitializeComponent()
        ' Stores the form in frm without checking it, so a Nothing argument is stored as Nothing
        ' and no error is raised here.
        frm = _frm
        ' Application.Idle is a shared event raised each time the message loop empties its queue,
        ' so Application_Idle runs repeatedly rather than once. A shared event keeps a reference
        ' to this control for as long as the handler stays attached, which lasts until a matching
        ' RemoveHandler runs.
        AddHandler Application.Idle, AddressOf Application_Idle
        ' Attaches the CSV-output menu item's Click handler in code. cmiCopy gets only its caption
        ' in this constructor; no handler is attached to it here.
        AddHandler cmiOutputCsv.Click, AddressOf cmiOutputCsv_Click
        ' Page 0 gets the splice-program caption, page 1 the heater-program caption and page 2 the
        ' function caption. The tab control therefore needs at least three pages after
        ' InitializeComponent; with fewer, the TabPages indexer throws ArgumentOutOfRangeException
        ' and construction fails.
        tabSplicerSettings.TabPages(0).Text = My.Resources.SPLICERSETTINGS_TAB_SPLICE_PROGRAM
        ' Second tab caption, for the heater program; it also comes from My.Resources.
        tabSplicerSettings.TabPages(1).Text = My.Resources.SPLICERSETTINGS_TAB_HEATER_PROGRAM
        ' Third tab caption, for the function settings.
        tabSplicerSettings.TabPages(2).Text = My.Resources.SPLICERSETTINGS_TAB_FUNCTION
        ' Captions are read from My.Resources once, during construction, so they follow the
        ' resource culture in effect at that moment. A later change of UI language does not
        ' relabel them unless they are set again.
        cmiOutputCsv.Text = My.Resources.COMMON_CMS_OUTPUT_SCV
        ' Caption for the copy menu item, set the same way as the CSV item above.
        cmiCopy.Text = My.Resources.SPLICERSETTINGS_CMS_COPY
    End Sub

End Class
