Imports Common
Public Class clsLookUp
#Region "Constants and declarations"
    Private _mObjCurrencyList As clsTextList        ' List Access Maintenance object
    Const MPcFeesXML As String = "\Data\Lookup\"
#End Region
#Region " PROPERTY:  CurrencyList - LAZY LOADER "
    Public Property CurrencyList(ByVal currentProjectDirectory As String) As clsTextList
        Get
            ' Each get builds a new list and re-reads SystemRefData.xml from the Data\Lookup
            ' folder; the setter ignores its value.
            _mObjCurrencyList = New clsTextList
            _mObjCurrencyList.Load(currentProjectDirectory & MPcFeesXML, "SystemRefData.xml")
            Return (_mObjCurrencyList)
        End Get
        Set(ByVal value As clsTextList)
            'Do nothing
        End Set
    End Property
#End Region
End Class
