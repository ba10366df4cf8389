''' <summary>
''' Named value sets for the add-in, where only Modifiers uses power-of-two values that are meant to
''' be combined.
''' </summary>
Public Enum ColorCatalog
    Others = 0
    Red = 1
    Orange = 2
    Yellow = 3
    Green = 4
    Blue = 5
    Purple = 6
End Enum

Public Enum CostType
    free = 0
    coupon = 1
    price = 2
End Enum

Public Enum EditionType
    Basic = 0
    Pro = 1
End Enum

''' <summary>
''' Each modifier is its own bit, so Alt plus Control is 1 Or 2 = 3, and MOD_NONE (0) means no
''' modifier key.
''' </summary>
Public Enum Modifiers
    MOD_NONE = 0
    MOD_ALT = 1
    MOD_CONTROL = 2
    MOD_SHIFT = 4
    MOD_WIN = 8
End Enum

Public Enum ParameterType
    cmd = 0
    client_uuid = 1
    tag = 2
    message = 3
End Enum

Public Enum PasteShapeMode
    Paste = 0
    Duplicate = 1
    CopyEntireSlide = 2
End Enum

Public Enum TutorialType
    all = 0
    person = 1
    tutorial = 2
    footage = 3
End Enum
