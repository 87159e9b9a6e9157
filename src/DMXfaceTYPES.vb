''' <summary>
''' Declares enumerations shared across the library for choosing connection kinds, naming device
''' types and models, tracking connection status, and reporting library and communication results.
''' Members take implicit values from 0 upward in declaration order, so OK in both DMXlibSTATES and
''' COMM_ERRORS is 0. Inserting a member shifts every later value, which matters wherever these
''' values are stored or compared as numbers.
''' </summary>
Public Enum CONNECTION_TYPE
    GET_USB
    GET_LAN
    GET_USBandLAN
End Enum

Public Enum DEVICE_TYPES
    NOT_SET
    USB
    LAN_PORT
End Enum

Public Enum G_STATUS
    CLOSED
    OPEN
    CLOSED_ERR
    CONNECTING
End Enum

Public Enum DMXlibSTATES
    OK
    DEVICEalreadyEXISTS
    DMXchannelOVERLAPS
    GROUPalreadyEXISTS
    PATCHnameEXISTS
    FIXTUREalreadyINcontrol
    FILEwriteERROR
    FILEreadERROR
    INVALID_INDEX
End Enum

''' <summary>
''' NOT_SELECTED is 0, the value every new DMXfaceTYPES variable starts with.
''' </summary>
Public Enum DMXfaceTYPES
    NOT_SELECTED
    DMXfaceXH
    DMXfaceXHpro
    DMXfaceXP
    DMXfaceXPpro
    DMXfaceXE
    DMXfaceXEpro
End Enum

Public Enum COMM_ERRORS
    OK
    Invalid_Handle
    Device_not_found
    Device_not_opened
    IO_Error
    Insufficent_ressources
    Invalid_Parameter
    Invalid_Baudrate
    DEVICE_NOT_OPENED_FOR_ERASE
    DEVICE_NOT_OPENED_FOR_WRITE
    FAILED_TO_WRITE_DEVICE
    EEPROM_READ_FAILED
    EEPROM_WRITE_FAILED
    EEPROM_ERASE_FAILED
    EEPROM_NOT_PRESENT
    EEPROM_NOT_PROGRAMMED
    INVALID_ARGS
    RECEIVE_TIMOUT_FRAME_ERROR
    Frame_to_Long
    Error_at_netCOM_open
    All_indexable_Ports_open
    Invalid_Stopbit_setting
    Invalid_Baudrate_setting
    Invalid_Databit_setting
    Invalid_Parity_setting
    Invalid__DEVICE_TYPE
    Invalid_Index
    PORT_INDEX_not_set
    Port_not_opened
    Invalid_Destination_BUS_Address
    Invalid_Host_Bus_Address
    Byte_Parameter_required
    Invalid_DMX_Channel_Number
    Invalid_Scene_Number
    Invalid_Program_Number
    Invalid_Outport_Number
    Invalid_Inport_Number
    Wrong_Packet_Received
    Command_needs_ECP_mode
    COMMUNICATION_is_BLOCKED
    CHANNEL_ERROR_AT_OPEN
    CHANNEL_ERROR_AT_CLOSE
    Non_Expected_Data_Received
    INVALID_FRAME_ETX_CHARACTER
    PASSWORD_REQUIRED
    DMXFACE_PRO_REQUIRED
    RX_BUSY
    OTHERerror
End Enum
