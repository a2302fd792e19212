''' <summary>
''' Holds settings as public fields only. There are toggles as Booleans, text and file paths as
''' Strings, and a width, height, xpos and ypos group prefixed "me". Several groups of visible,
''' width and index fields share a prefix (no, viewid, message, idname, time, command, name, id,
''' pre). It also holds font, volume, sort order and logging values. With no constructor or checks,
''' every field starts at its type's default (False, Nothing or 0) until code assigns it. Readers
''' must therefore handle those defaults.
''' </summary>
Public Class save
    Public topmostc As Boolean
    Public kaigyou As Boolean
    Public nusiyomic As Boolean
    Public kakocome As Boolean
    Public bouche As Boolean
    Public arche As Boolean
    Public userorcom As String
    Public aleart As String
    Public ue As Boolean
    Public lestc As Boolean
    Public lesttimecom As String
    Public lesttext As String
    Public lestsoundc As Boolean
    Public lestsounfile As String
    Public lestsoundcom As String
    Public extendc As String
    Public attocote As Boolean
    Public extendtrue As String
    Public extendfalse As String
    Public bro As String
    Public ippan184c As Boolean
    Public kaeshicc As Boolean
    Public dougasyusai As Boolean

    Public ngc As Boolean
    Public mewidth As Long
    Public meheight As Long
    Public mexpos As Long
    Public meypos As Long
    Public novisible As Boolean
    Public nowidth As Long
    Public noindex As Integer
    Public viewidvisble As Boolean
    Public viewidwidth As Long
    Public messagevisble As Boolean
    Public messagewidth As Long
    Public messageindex As Long
    Public idnamevisible As Boolean
    Public idnamewidth As Long
    Public idnameindex As Long
    Public timevisble As Boolean
    Public timeidwidth As Long
    Public timeindex As Long
    Public commandvisble As Boolean
    Public commandwidth As Long
    Public commandindex As Long
    Public namevisble As Boolean
    Public namewidth As Long
    Public nameindex As Long
    Public idvisble As Boolean
    Public idwidth As Long
    Public idindex As Long
    Public previsble As Boolean
    Public prewidth As Long
    Public preindex As Long

    Public uniecmdc As Boolean

    Public fontname As String
    Public fontsize As Long
    Public fontb As Boolean
    Public fontI As Boolean
    Public vol As Integer
    Public sortoder As Integer
    Public logsavec As Boolean
    Public kakovalue As Integer
End Class
