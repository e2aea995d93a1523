' Stand-in for outside code that can't be had: the framework's enumerations the program names.
Namespace TELTANORSystem.ConstantsAndStructures

    ''' <summary>
    ''' The framework's enumerations. A module, so the enums are found through an import of the namespace too.
    ''' </summary>
    Public Module TELTANOREnumerations

        ''' <summary>What a data form is doing. The forms name the same modes in many spellings; each spelling has the value of its mode.</summary>
        Public Enum DATA_FORM_MODE
            ' 0: the null mode: no record on the form, or its record shown read-only (inspect)
            _MODE_NONE = 0
            NothingMode = 0
            nullDataMode = 0
            enmNoData = 0
            UnDefined = 0
            NO_FORM_MODE = 0
            ENUM_NO_MODE = 0
            NO_MODE = 0
            NONE = 0
            NONE_MODE = 0
            NONEMODE = 0
            NO_DATA = 0
            NO_DATA_MODE = 0
            EMPTY_MODE = 0
            ENTRY_NOT_INIT = 0
            uninitialized = 0
            DM_UNINITIALIZED = 0
            NOT_LOADED_MODE = 0
            NO_DISP_MODE = 0
            NoDisplayMode = 0
            dfmNone = 0
            UNSPECIFIED = 0
            PROCESSING_MODE_NONE = 0
            FORM_NEUTRAL_MODE = 0
            NO_ACTION_MODE = 0
            DATA_ENTRY_MODE_OFF = 0
            INIT = 0
            ROW_NOT_SELECTED = 0
            ' The forms show a record read-only, offering Add and Change, in the null mode: the payables form is read-only
            ' only in the zero mode (CBool), the PO form offers Add only in the null mode, the RC form allows Add, Change and
            ' Delete only while its mode is Nothing, the PV form offers them only in mode 0, the TC form's Inspect sets mode 0.
            DISPLAY_MODE = 0
            DSPLY_MODE = 0
            DATA_FORM_MODE_INSPECT = 0
            READ_MODE = 0
            enumLookupMode = 0
            INSPECT_MODE = 0
            INSPECT = 0
            DF_INSPECT = 0
            dfInquire = 0
            dfmInspect = 0
            Display = 0
            INQUIRY_MODE = 0
            TYPE_INSPECT_MODE = 0
            VIEW_MODE = 0
            View = 0
            VIEW_DATA_FORM_MODE = 0
            VIEW_ONLY = 0
            VIEW_ONLY_MODE = 0
            VIEW_RECORD_MODE = 0
            ViewDataMode = 0
            ViewOnlyMode = 0
            READ_ONLY_MODE = 0
            READONLY_MODE = 0
            READ_ONLY_BROWSE_MODE = 0
            DFM_READ_ONLY = 0
            FormMode_ReadOnly = 0
            BROWSE = 0
            BROWSE_MODE = 0
            DATA_FORM_MODE_OPEN = 0
            InspectMode = 0
            ViewOnly = 0
            ' 1: adding a new record
            ADD_MODE = 1
            Add = 1
            ADD_DATA_FORM_MODE = 1
            ADD_NEW_MODE = 1
            ADD_ONLY_MODE = 1
            ADD_RECORD = 1
            ADD_RECORD_MODE = 1
            AddDataMode = 1
            AddMode = 1
            AddNew = 1
            AddRecord = 1
            CREATE_MODE = 1
            DATA_ADD = 1
            DATA_EDIT_ADD_MODE = 1
            DATA_ENTRY_MODE_ADD_RECORD = 1
            DATA_FORM_ADD_MODE = 1
            DATA_FORM_MODE_ADD = 1
            DF_ADD = 1
            dfAdd = 1
            DFM_ADD = 1
            dfmAdd = 1
            DM_ADD = 1
            EDIT_ADD_MODE = 1
            enmAddNew = 1
            FORM_ADD_MODE = 1
            FormIsAdd = 1
            INSERT = 1
            INSERT_MODE = 1
            MaintAdd = 1
            NEW_RECORD_MODE = 1
            NewAddMode = 1
            qDMAdd = 1
            QSSDF_ADD = 1
            ROW_NEW = 1
            TYPE_ADD_MODE = 1
            UnspecifiedAdd = 1
            ENTRY_MODE = 1
            EntryMode = 1
            ' The CL payment dialog's add mode (its Next CL box, and the balance as the most a new payment liquidates).
            FIND_MODE = 1
            ' 2: changing the record shown
            CHANGE_MODE = 2
            CHANGE = 2
            CHANGE_RECORD_MODE = 2
            ChangeDataMode = 2
            CHG_MODE = 2
            CHNGE_MODE = 2
            DATA_CHANGE = 2
            DATA_EDIT_CHANGE_MODE = 2
            DATA_ENTRY_MODE_EDIT_RECORD = 2
            DATA_FORM_MODE_CHANGE = 2
            DATA_FORM_UPDATE_MODE = 2
            DF_CHANGE = 2
            dfChange = 2
            dfmChange = 2
            dfUpdate = 2
            Edit = 2
            EDIT_DATA_FORM_MODE = 2
            EDIT_MODE = 2
            Editing = 2
            EditMode = 2
            FM_EDIT = 2
            FormMode_Update = 2
            MODIFY_MODE = 2
            MODIFY_RECORD_MODE = 2
            QSSDF_UPDATE = 2
            TRANSACTION_MODE_CHANGE = 2
            TYPE_EDIT_MODE = 2
            UPDATE_MODE = 2
            UpdateRecord = 2
            ActiveRecord = 2
            UPDATE_INITIALIZE = 2
            UpdateMode = 2
            ChangeMode = 2
            ' 4: deleting
            Delete_Mode = 4
            DATA_DELETE_MODE = 4
            DeleteDataMode = 4
            TRANSACTION_MODE_DELETE = 4
            ' 5: searching / looking up
            SEARCH = 5
            SEARCH_MODE = 5
            QUERY_MODE = 5
            LOOKUP_MODE = 5
            QSSDF_LOOKUP = 5
            dfmSelect = 5
            SELECT_MODE = 5
            SEARCH_MODE_ON = 5
            ' The credit memo form's add mode (it saves with 06.02 whatever the source of the copy).
            COPY_FROM_MODE = 1
            ' 6: adding by copying another record
            enmAddByCopy = 6
            ' 7: extending a record
            Extend_Mode = 7
            EXTEND_RECORD_MODE = 7
            ' 8: custom
            CUSTOM = 8
            ' 9: validating
            VALIDATION_MODE = 9
            ' 10: ready to open a record
            OPEN_MODE = 10
            ' 11: regular (record open)
            REGULAR_MODE = 11
            ' 12: a mode no form is in: the RC results tell the open RC form of a deleted RC unless it is in this mode (the
            ' form itself passes over add mode and another RC), so an RC being inspected is closed when it is deleted.
            SEARCH_MODE_OFF = 12
        End Enum

        ''' <summary>Where a control puts its caption label.</summary>
        Public Enum TELTANORCaptionlabelPosition
            None = 0
            Left = 1
            Top = 2
            LeftOrAbove = 3
            QSSCLP_Left = 4
            Above = 5
            LeftCenter = 6
            CaptionLabelAtLeft = 7
            ControlLeft = 8
            Before = 9
            LeftOfInputControl = 10
            UpperLeft = 11
            qclLeft = 12
            QSSCAPLP_PositionLeading = 13
            csLeft = 14
            CPL_AUTO = 15
            UpperCenter = 16
            ToTheLeftOfTextControl = 17
            QSSNONE = 18
            TopCenter = 19
        End Enum

        ''' <summary>Which characters a text box takes.</summary>
        Public Enum TELTANORTextSpec
            None = 0
            Custom = 1
            NoRestrictions = 2
            All = 3
            Text = 4
            [Default] = 5
            QSSTS_All = 6
            Any = 7
            Char_0_9 = 8
            Alphanumeric = 9
            AllCharacters = 10
            AnyChar = 11
            AllTextAllowed = 12
            Ascii = 13
            General = 14
            Currency = 15
            DigitsOnly = 16
            Money = 17
            Code = 18
            QSSTSpec_DefaultSpec = 19
            tsDoubleByte = 20
            Words = 21
            NumericOnly = 22
            CP_NONE = 23
            YesNo = 24
            Quantity = 25
            Alphabetic = 26
            PercentOnlyAllowed = 27
            Other = 28
            CharOnly = 29
            AllPositive = 30
            TextNormal = 31
            csNumericInteger = 32
        End Enum

        ''' <summary>How a control grows to fit its text.</summary>
        Public Enum TELTANORControlGrowToFitSpecs
            None = 0
            GrowNone = 1
            NoGrow = 2
            LeftOrRight = 3
            No = 4
            Both = 5
            dMode1 = 6
            Width = 7
            Right = 8
            GrowRight = 9
            qgtfNoGrow = 10
            QSSCGGRW_Both = 11
            QSSNONE = 12
            csNoGrowToFit = 13
        End Enum

        ''' <summary>How a date picker looks.</summary>
        Public Enum TELTANORDatePickerStyle
            Standard = 0
            Free = 1
            Style1 = 2
            Normal = 3
            QSSDPS_DateBox = 4
            WithCheckbox = 5
            DateTextBox = 6
            TELTANORDate = 7
            Labeled = 8
            same_day = 9
            DateOnly = 10
            TELTANORDatePicker = 11
            [Default] = 12
            InputBox = 13
            AlwaysDateTimePickerWithEditableDate = 14
            DropDown = 15
            ComplexWithDisable = 16
            TELTANORDatePickerStyleCombo = 17
            OutlookPro = 18
            TextBoxAndDropDown = 19
        End Enum

        ''' <summary>What a date picker shows when the typed date is not a date.</summary>
        Public Enum TELTANORDateOnErrorSpecs
            None = 0
            [Nothing] = 1
            DateTimePicker_Value = 2
            Minimum = 3
            QSSDOES_ShowOnScreen = 4
            Empty = 5
            CurrentDate = 6
            Today = 7
            MinDate = 8
            DateSetToNull = 9
            CurDate = 10
            Blank = 11
            ClearDate = 12
            Null = 13
            SetToBlanks = 14
            DoNothing = 15
            Today_Date = 16
            BlankDate = 17
        End Enum

        ''' <summary>How a date picker writes its date.</summary>
        Public Enum TELTANORDateTimeFormat
            MMddyyyy = 0
            ShortDate = 1
            QSSDTF_ShortDate = 2
            DatePickerFormat = 3
            MM_DD_YYYY = 4
            Date_ = 5
            MM_dd_yyyy_forward_slash_separator = 6
            Date_Time = 7
            Standard = 8
            MMddyyyyWithSlashes = 9
            US = 10
            MMDDCCYY = 11
            USshortFormat = 12
        End Enum

        ''' <summary>How a form's status strips are laid out.</summary>
        Public Enum TELTANORStatusStripMode
            ShowDefault = 0
            Standard = 1
            Edit = 2
            Status = 3
            Sum2 = 4
            TELTANOR_SS_EMB = 5
            set_text_AtRightBottom = 6
            Searching = 7
            ADOStatusStrip = 8
            TopLeft = 9
            ThreePanelSplit = 10
            STANDARDDISPLAY = 11
            DYNAMIC = 12
            CUMULATIVE = 13
            TELTANOR_AutoHide = 14
            BasicSetup = 15
            messageDefault = 16
            HearsayPages = 17
            DATA_ENTRY = 18
            ModeAndMessage = 19
            StandardMode = 20
            FORMWIDE = 21
            NoSpecialMode = 22
            NoMode = 23
            Ready = 24
            ShowModeAuto = 25
            TELTANOR_MINI_UPPER_RIGHT = 26
        End Enum

        ''' <summary>Kind of batch of a batch environment.</summary>
        Public Enum BATCH_TYPE
            NONE = 0
            Unassigned = 1
            NO_VALUE_BATCH_TYPE = 2
            INACTIVE_TYPE = 3
        End Enum

        ''' <summary>Kind of batch of a batch environment; Disbursement is none of the program's environment kinds (BatchEnvironment.BatchTypes 0-2).</summary>
        Public Enum BatchType
            NONE = 0
            Disbursement = 3
        End Enum

        ''' <summary>Older names of the data form modes.</summary>
        Public Const TELTANORDataFormModeNew As DATA_FORM_MODE = DATA_FORM_MODE.ADD_MODE
        Public Const TELTANORDataFormModeEdit As DATA_FORM_MODE = DATA_FORM_MODE.EDIT_MODE
        Public Const TELTANORDataFormModeView As DATA_FORM_MODE = DATA_FORM_MODE.VIEW_MODE

    End Module

End Namespace
