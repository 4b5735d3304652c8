' Moves payment data between an XML node and DataTables of fees and disbursements. LoadXML must
' run first: it keeps a reference to the payments node and reads the three tax totals from its
' taxes child. Save then clears that node and refills it with a fees element from FeesXML, a
' disbursements element from DisbursementsXML and a taxes element holding the totals passed in.
' FeesXML creates the shared clsLocalSetting helper, and DisbursementsXML reuses it or creates one
' itself when called alone.
Imports Common
Imports System.Xml
Imports System.Globalization
Public Class clsPayments
    Private m_objLocalSetting As clsLocalSetting
    Private m_objPayments As XmlNode

    Public Property TotalLocalTax() As Decimal
        Get
            Return m_TotalLocalTax
        End Get
        Set(value As Decimal)
            m_TotalLocalTax = value
        End Set
    End Property

    Public Property TotalVAT() As Decimal
        Get
            Return m_TotalVAT
        End Get
        Set(value As Decimal)
            m_TotalVAT = value
        End Set
    End Property

    Public Property TotalTax() As Decimal
        Get
            Return m_TotalTax
        End Get
        Set(value As Decimal)
            m_TotalTax = value
        End Set
    End Property
    Public Sub LoadXML(ByVal objPayments As XmlNode)
        m_objPayments = objPayments
        ' Val reads a leading number with a period as decimal point, so the en-GB text Save writes
        ' reads back unchanged (12.5 is written as 12.5); a missing taxes node or attribute makes
        ' SelectSingleNode return Nothing and this line throw.
        m_TotalLocalTax = Val(m_objPayments.SelectSingleNode("./taxes/@totalLocal").Value)
        m_TotalVAT = Val(m_objPayments.SelectSingleNode("./taxes/@totalVAT").Value)
        m_TotalTax = Val(m_objPayments.SelectSingleNode("./taxes/@total").Value)

    End Sub
    Private m_TotalLocalTax As Decimal
    Private m_TotalVAT As Decimal
    Private m_TotalTax As Decimal

    ''' <summary>
    ''' The tax parameters are only written into the node; the TotalLocalTax, TotalVAT and TotalTax
    ''' properties keep their values until the next LoadXML.
    ''' </summary>
    Public Function Save(ByVal FeesTable As DataTable, ByVal DisbursementsTable As DataTable, ByVal TotalLocalTax As Double, ByVal TotalTax As Double, ByVal TotalVAT As Double) As Boolean

        Dim objXMLDoc As XmlDocument
        objXMLDoc = New XmlDocument
        ' Needs a prior LoadXML, otherwise m_objPayments is Nothing; children are removed from
        ' index 0 until none are left.
        If m_objPayments.HasChildNodes Then
            While m_objPayments.HasChildNodes
                m_objPayments.RemoveChild(m_objPayments.ChildNodes(0))
            End While
        End If

        objXMLDoc.LoadXml(Me.FeesXML(FeesTable))
        Dim fees As XmlNode = objXMLDoc.SelectSingleNode("fees")

        objXMLDoc = New XmlDocument
        objXMLDoc.LoadXml(Me.DisbursementsXML(DisbursementsTable))
        Dim disbursements As XmlNode = objXMLDoc.SelectSingleNode("disbursements")

        Dim taxes As XmlElement

        ' Created from the disbursements document only to produce markup; it is never appended
        ' there, and just its OuterXml is used.
        taxes = objXMLDoc.CreateElement("taxes")
        taxes.SetAttribute("totalLocal", TotalLocalTax.ToString("G", CultureInfo.CreateSpecificCulture("en-GB")))
        taxes.SetAttribute("totalVAT", TotalVAT.ToString("G", CultureInfo.CreateSpecificCulture("en-GB")))
        taxes.SetAttribute("total", TotalTax.ToString("G", CultureInfo.CreateSpecificCulture("en-GB")))


        Dim xmlOut As String = fees.OuterXml() + disbursements.OuterXml() + taxes.OuterXml()
        ' Assigning InnerXml parses the three concatenated elements into new children of the
        ' stored node, so the change appears in the document that owns that node.
        m_objPayments.InnerXml = xmlOut
        Return True

    End Function
    ''' <summary>
    ''' Every column named below must exist and hold a non-null value, since CStr of DBNull throws;
    ''' an empty table gives an empty fees root element.
    ''' </summary>
    Public Function FeesXML(ByVal FeesTable As DataTable) As String
        m_objLocalSetting = New clsLocalSetting
        Dim objXMLDoc As XmlDocument
        Dim objElement As XmlElement
        objXMLDoc = New XmlDocument
        objXMLDoc.LoadXml("<fees/>")
        If FeesTable.Rows.Count > 0 Then

            For intRows = 0 To FeesTable.Rows.Count - 1

                objElement = objXMLDoc.CreateElement("fee")

                objElement.SetAttribute("date", m_objLocalSetting.ConvertDateToISO(CStr(FeesTable.Rows(intRows)("Date"))))
                objElement.SetAttribute("contractor", CStr(FeesTable.Rows(intRows)("Contractor")))
                objElement.SetAttribute("unit", CStr(FeesTable.Rows(intRows)("Unit Measure")))
                objElement.SetAttribute("cost", m_objLocalSetting.ConvertNumericToISO(CStr(FeesTable.Rows(intRows)("Unit Cost"))))
                objElement.SetAttribute("quantity", m_objLocalSetting.ConvertNumericToISO(CStr(FeesTable.Rows(intRows)("Quantity"))))
                objElement.SetAttribute("amount", m_objLocalSetting.ConvertNumericToISO(CStr(FeesTable.Rows(intRows)("Fee Amount"))))
                objElement.SetAttribute("work", CStr(FeesTable.Rows(intRows)("Work performed")))

                objXMLDoc.DocumentElement.AppendChild(objElement)

            Next

        End If
        Return objXMLDoc.OuterXml()

    End Function
    Public Function DisbursementsXML(ByVal DisbursementsTable As DataTable) As String
        Dim objXMLDoc As XmlDocument
        Dim objElement As XmlElement

        If m_objLocalSetting Is Nothing Then m_objLocalSetting = New clsLocalSetting
        objXMLDoc = New XmlDocument
        objXMLDoc.LoadXml("<disbursements/>")
        If DisbursementsTable.Rows.Count > 0 Then

            For intRows = 0 To DisbursementsTable.Rows.Count - 1
                objElement = objXMLDoc.CreateElement("disbursement")

                objElement.SetAttribute("type", CStr(DisbursementsTable.Rows(intRows)("Type")))
                objElement.SetAttribute("comments", CStr(DisbursementsTable.Rows(intRows)("Comments")))
                objElement.SetAttribute("amount", m_objLocalSetting.ConvertNumericToISO(CStr(DisbursementsTable.Rows(intRows)("Amount"))))
                objXMLDoc.DocumentElement.AppendChild(objElement)

            Next
        End If
        Return objXMLDoc.OuterXml()

    End Function
End Class
