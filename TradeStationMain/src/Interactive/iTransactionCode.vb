' Gives each transaction's numeric code a name, so a code can be compared or switched on as an
' iTransactionCode instead of as a bare Short.
Namespace Interactive
    ''' <summary>
    ''' The Short base type limits codes to 32767. A request code and its output differ by one
    ''' (2300/2301, 2040/2041, 4008/4009). 2073, 2231 and 31000 also appear in MessageCodes.
    ''' </summary>
    Public Enum iTransactionCode As Short
        ''' <summary>
        ''' Zero is the value of any iTransactionCode that was never assigned, so None marks "no
        ''' code set".
        ''' </summary>
        None = 0
        SIGN_ON_REQUEST_IN = 2300
        SIGN_ON_REQUEST_OUT = 2301
        SYSTEM_INFORMATION_IN = 1600
        SYSTEM_INFORMATION_OUT = 1601
        UPDATE_LOCALDB_IN = 7300
        ''' <summary>
        ''' The header, data and trailer codes are not in numeric order: data (7304) is lower than
        ''' both header (7307) and trailer (7308).
        ''' </summary>
        UPDATE_LOCALDB_HEADER = 7307
        UPDATE_LOCALDB_DATA = 7304
        UPDATE_LOCALDB_TRAILER = 7308
        PARTIAL_SYSTEM_INFORMATION = 7321
        DOWNLOAD_REQUEST = 7000
        ''' <summary>
        ''' These three codes step by ten: 7011, 7021, 7031.
        ''' </summary>
        HEADER_RECORD = 7011
        MESSAGE_RECORD = 7021
        TRAILER_RECORD = 7031
        SIGN_OFF_REQUEST_IN = 2320
        SIGN_OFF_REQUEST_OUT = 2321
        BOARD_LOT_IN = 2000
        BOARD_LOT_OUT = 2001
        ORDER_CONFIRMATION = 2073
        FREEZE_TO_CONTROL = 2170
        ORDER_ERROR = 2231
        ORDER_MOD_IN = 2040
        ORDER_MOD_OUT = 2041
        ''' <summary>
        ''' 2074 sits beside 2073 and 2075, not within the 2040–2042 modification block.
        ''' </summary>
        ORDER_MOD_CONFIRMATION = 2074
        ORDER_MOD_REJECT = 2042
        ORDER_CANCEL_IN = 2070
        ORDER_CANCEL_OUT = 2071
        ORDER_CANCEL_CONFIRMATION = 2075
        ORDER_CANCEL_REJECT = 2072
        EX_PL_ENTRY_IN = 4000
        EX_PL_ENTRY_OUT = 4001
        EX_PL_CONFIRMATION = 4002
        ''' <summary>
        ''' No 4006 member exists, so the one-apart in/out pairing does not apply here.
        ''' </summary>
        EX_PL_MOD_IN = 4005
        EX_PL_MOD_CONFIRMATION = 4007
        EX_PL_CXL_IN = 4008
        EX_PL_CXL_OUT = 4009
        EX_PL_CXL_CONFIRMATION = 4010
        BATCH_ORDER_CANCEL = 9002
        ON_STOP_NOTIFICATION = 2212
        TRADE_CONFIRMATION = 2222
        CTRL_MSG_TO_TRADER = 5295
        Ctrl_SENT2EXCH = 31000
    End Enum
End Namespace
