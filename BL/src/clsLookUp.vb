' Supplies the currency list: each read of CurrencyList builds a new clsTextList loaded from the
' project directory, pcFeesXML and SystemRefData.xml joined directly; assignments are ignored.
Imports Common
Public Class clsLookUp
#Region "Constants and declarations"
    Private m_objCurrencyList As clsTextList        ' List Access Maintenance object
#End Region
#Region " PROPERTY:  CurrencyList - LAZY LOADER "
    Public Property CurrencyList(ByVal currentProjectDirectory As String) As clsTextList
        Get
            m_objCurrencyList = New clsTextList
            m_objCurrencyList.Load(currentProjectDirectory & clsConstant.pcFeesXML, "SystemRefData.xml")
            Return (m_objCurrencyList)
        End Get
        Set(ByVal value As clsTextList)
            'Do nothing
        End Set
    End Property
#End Region
End Class
