''' <summary>
''' DATA is Nothing until it is assigned.
''' </summary>
Public Structure DATAFRAME
    Public FROM_ADR As Byte
    Public TO_ADR As Byte
    Public DATA As String
End Structure

''' <summary>
''' Values are fixed explicitly, so reordering members keeps the numbers, but the gaps must not be
''' filled with implicit values.
''' </summary>
Public Enum Dtype As Byte
_DEFAULT = 0
_BYTE = 1
_WORD = 2
_INT = 3
_BYTEsigned = 4
_WORDsigend = 5
_INTsigned = 6
_ARRAY = 14
_FLOAT = 15
_TRIG_TIME = 48
_DATA_TEXTRETURN = 64
_AD_DATA = 66
_PROGRAM = 160
_NAME = 161
_DALI = 162
_MIDI = 163
''' <summary>
''' &amp;HFF is the largest value a Byte-based enum can hold.
''' </summary>
_NOT_SUPPORTED = &HFF
End Enum


Public Enum ElementsOld
NOT_SET = 0
[SCENE] = 1
DMX_CHANNEL = 2

[PROGRAM] = 3
[OUTPORT] = 4
[INPORT] = 5
[TRIGGER] = 6
BUSPORT = 7
[SEQUENZ] = 8
LCD_PAGE = 9
[TIMEDATE] = 10
CHAR_BUFFER = 11

End Enum

''' <summary>
''' Members after NOT_SET count on from 1, so CALL_AND_SAVE is 8.
''' </summary>
Public Enum ElementDisplayOld
NOT_SET = 0
CALL_ELEMENT
FADER
DISPLAY_OFF_ON
DISPLAY_VALUE
OFF_ON
OFF_ON_PLUS_MINUS
ADJUST_TIME
CALL_AND_SAVE
End Enum

''' <summary>
''' Numbered by position from EMPTY = 0 to BUTTON_FULL_TEXT = 18.
''' </summary>
Public Enum LCD_OBJECTtypes
EMPTY
BUTTON_STANDARD
COLOR_FIELD
BUTTON_FULL
BIG_LABEL
BUTTON_LED_LEFT
MEDIUM_LABEL
SMALL_LABEL
BUTTON_1x2_LED
BUTTON_2x1_LED
SUPERBIG_LABEL
FADER
LCD_PAGESELECT
TIMER_ADJUST
SYSTEM_TIME_SET
DMX_DOWN_STOP_UP
LCD_PAGESELECTx2
COLOR_PAD
BUTTON_FULL_TEXT
End Enum

''' <summary>
''' Numbered by position from NONE = 0, so FONT is 17 and TIMEOUT is 18.
''' </summary>
Public Enum LCD_FIELD_FUNCTION
NONE
COLOR_RASTER  'Farbe der Rasterlinien (Außenlinien) im Designmode
COLOR_INNER_STD   'Farbe der Füllfläche ohne Anzeige
COLOR_INNER_HIGH  'Farbe der Füllfläche bei aktivierter Anzeige (1. Standbild)
COLOR_INNER_ON  'Füllfarbe für Led "on" und Led rechts und links
COLOR_INNER_OFF  'Füllfarbe für Led "off" und Led rechts und links
COLOR_FRAME_STD  'Rahmenfarbe ohne Anzeige
COLOR_FRAME_HIGH  'Rahmenfarbe bei aktivierter Anzeige (1.Standbild)
COLOR_FRAME_ON 'Rahmenfarbe für Led "on" und Led rechts und links
COLOR_FRAME_OFF 'Rahmenfarbe für Led "off" und Led rechts und links
COLOR_TEXT_STD  'Textfarbe ohne Anzeige
COLOR_TEXT_HIGH  'Textfarbe bei aktivierter Anzeige (1.Standbild)
COLOR_TEXT_ON 'Textfarbe für Led "on" und Led rechts und links
COLOR_TEXT_OFF 'Textfarbe für Led "off" und Led rechts und links
VALUE_LIMIT_MIN
VALUE_LIMIT_MAX
VALUE_SET
FONT 'Conversion also in Function GET_FONT_STRING_FROM_VALUE(ByVal INDATA As Integer) As String
TIMEOUT
End Enum
