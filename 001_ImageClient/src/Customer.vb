''' <summary>
''' Public module-level variables that hold the shop's display data: a headline, name, postal
''' address, phone, email, web address, and opening hours split over five lines. Any code in the
''' project can read or overwrite them, and each starts with the value shown.
''' </summary>
Module Customer
    Public gHeadline As String = "Bestellsoftware   -   Musterfoto Beispielstadt"
    Public gShopname As String = "Musterfoto"
    Public gStreet As String = "Musterweg 1"
    Public gZip As String = "12345"
    Public gCity As String = "Beispielstadt"
    Public gCountry As String = "Deutschland"
    Public gPhone As String = "+49 1234 567 890"
    Public gEmail As String = "info@musterfoto.example"
    Public gWeb As String = "http://www.musterfoto.example"
    Public gOpening1 As String = "Montag - Freitag:"
    Public gOpening2 As String = "9:00 - 13:00 Uhr"
    Public gOpening3 As String = "13:30 - 18:00 Uhr"
    Public gOpening4 As String = "Samstag:"
    Public gOpening5 As String = "10:00 - 13:00 Uhr"
End Module
