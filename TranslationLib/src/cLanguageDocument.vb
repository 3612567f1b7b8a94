' Builds and queries the XML language file that cLanguage reads: a root holding a constants list
' and a languages list, where each lang element carries an id and its translation children.
' CreateNewDocument makes the empty skeleton, and the Add functions fill it in. Each Add function
' checks for an existing entry before adding, to avoid duplicates. The Get functions find the
' sections again by plain element names, and GetLangElement is what cLanguage.ChangeLanguage uses
' to pick one language. TestDocument shows the expected call order on a sample document.
Imports System.Xml.Linq
Imports CommonLib

''' <summary>
''' Create new Language.xml into path given by cLanguage.vb: _strLanguageFileLocation
'''    /-root 
''' 	    /-constants
'''     		-constant 'pure text'
'''         /-languages
'''     		/-lang id='iLanguageID'
'''     			-translation constant='text' 'translation'
''' </summary>
Public Class cLanguageDocument

    Enum eElementType
        Constants = 1
        Languages = 2
        Translations = 3
    End Enum

    Public Shared Function CreateNewDocument() As XDocument
        Dim oNewRoot As XElement
        Dim oNewDocument As XDocument
        Dim oNewChild As XElement
        Dim oElementName As XName
        Dim oConstantName As XName
        Dim oLanguagesName As XName

        ' The empty namespace means these names carry no namespace, which lets later lookups such
        ' as Element("root") find them by the bare name.
        Dim ns As XNamespace = XNamespace.Get("")
        oElementName = ns.GetName("root")
        oConstantName = ns.GetName("constants")
        oLanguagesName = ns.GetName("languages")
        oNewRoot = New XElement(oElementName)
        ' Adding empty text content keeps the element from being written as a self-closing tag.
        oNewChild = New XElement(oConstantName) : oNewChild.Add("") : oNewRoot.Add(oNewChild)
        oNewChild = New XElement(oLanguagesName) : oNewChild.Add("") : oNewRoot.Add(oNewChild)

        oNewDocument = New XDocument
        oNewDocument.Add(oNewRoot)
        Return oNewDocument
    End Function

    Public Shared Function AddLanguageElement(ByRef oLanguagesElement As XElement, iLanguageID As Integer) As XElement
        Dim oElementName As XName
        Dim oNewElement As XElement
        Dim oIdAttribute As XName

        Dim ns As XNamespace = XNamespace.Get("")
        oElementName = ns.GetName("lang")
        oIdAttribute = ns.GetName("id")
        oNewElement = New XElement(oElementName)
        ' No duplicate check is made here, so calling it twice with the same ID gives two lang
        ' elements; GetLangElement then returns only the first.
        oNewElement.Add(New XAttribute(oIdAttribute, iLanguageID))

        oLanguagesElement.Add(oNewElement)
        Return oNewElement
    End Function

    Public Shared Function AddConstantElement(ByRef oConstantsElement As XElement, strConstant As String) As XElement
        Dim oElementName As XName
        Dim oNewElement As XElement

        Dim ns As XNamespace = XNamespace.Get("")
        oElementName = ns.GetName("constant")
        oNewElement = New XElement(oElementName)
        oNewElement.Add(strConstant)

        'Check does this constant exist
        If (From e As XElement In oConstantsElement.Elements Where e.Value = strConstant Select e).FirstOrDefault Is Nothing Then
            oConstantsElement.Add(oNewElement)
        End If
        ' The new element is returned whether or not it was attached, so when the constant already
        ' existed the result is not part of the document.
        Return oNewElement
    End Function

    Public Shared Function AddTranslationElement(ByRef oLanguageElement As XElement, strConstant As String, strTranslation As String) As XElement
        Dim oElementName As XName
        Dim oConstantAttribute As XName
        Dim oNewElement As XElement
        Dim oExistingElement As XElement

        Dim ns As XNamespace = XNamespace.Get("")
        oElementName = ns.GetName("translation")
        oConstantAttribute = ns.GetName("constant")
        oNewElement = New XElement(oElementName)
        oNewElement.Add(New XAttribute(oConstantAttribute, strConstant))
        oNewElement.Add(strTranslation)

        'Check if this constant already has translation
        oExistingElement = (From el As XElement In oLanguageElement.Elements _
                             Where el.Attribute("constant") IsNot Nothing AndAlso el.Attribute("constant").Value = strConstant _
                             Select el).FirstOrDefault()
        If oExistingElement Is Nothing Then
            oLanguageElement.Add(oNewElement)
        Else
            ' An existing entry is updated in place and the new element is not added; the returned
            ' element is then detached from the document.
            oExistingElement.Value = strTranslation
        End If

        Return oNewElement
    End Function

    Public Shared Function TestDocument() As XDocument
        Dim oTestDocument As XDocument
        Dim oRootElement As XElement
        Dim oConstantsElement As XElement
        Dim oLanguagesElement As XElement
        Dim oElement As XElement
        Dim strTest As String

        oTestDocument = CreateNewDocument()
        ' The plain name "root" resolves because CreateNewDocument used the empty namespace.
        oRootElement = oTestDocument.Element("root") 'works with default namespace

        oConstantsElement = oRootElement.Element("constants")
        AddConstantElement(oConstantsElement, "Testi1")
        AddConstantElement(oConstantsElement, "Testi2")
        For Each oElement In oConstantsElement.Elements
            strTest = oElement.Value
        Next

        oLanguagesElement = oRootElement.Element("languages")
        ' IDs 1 and 2 match the Finnish and Chinese values of cLanguage.eLanguage.
        Dim oLanguage1 As XElement = AddLanguageElement(oLanguagesElement, 1)
        Dim oLanguage2 As XElement = AddLanguageElement(oLanguagesElement, 2)
        AddTranslationElement(oLanguage1, "Testi1", "Testihän se")
        AddTranslationElement(oLanguage1, "Testi2", "Testi 2 se onpi")
        AddTranslationElement(oLanguage2, "Testi1", "发票接受人 1")
        AddTranslationElement(oLanguage2, "Testi2", "截止日期 2")

        Return oTestDocument
    End Function

    Public Shared Function GetConstantsElement(ByRef oDocument As XDocument) As XElement
        If Not oDocument Is Nothing Then
            Return oDocument.Element("root").Element("constants")
        End If
        Return Nothing
    End Function

    Public Shared Function GetLanguagesElement(ByRef oDocument As XDocument) As XElement
        If Not oDocument Is Nothing Then
            Return oDocument.Element("root").Element("languages")
        End If
        Return Nothing
    End Function

    Public Shared Function GetLangElement(ByRef oDocument As XDocument, iLanguageID As Integer) As XElement
        If Not oDocument Is Nothing Then
            ' The id attribute is compared as text, so an attribute written as "01" does not match
            ' ID 1; languages without an id are ignored.
            Dim oLangElement As XElement = (From x In GetLanguagesElement(oDocument).Elements
                                           Where x.Attribute("id") IsNot Nothing AndAlso
                                           x.Attribute("id").Value = Conversions.ConvStr(iLanguageID, "")
                                           Select x).FirstOrDefault()
            ' Returns the first matching lang element, or Nothing when no lang element has that
            ' ID.
            Return oLangElement
        End If
        Return Nothing
    End Function

End Class
