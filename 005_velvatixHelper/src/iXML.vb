Imports System.Xml.Linq
''' <summary>
''' Interface for objects that can XML-serialized as XElement.
''' </summary>
Public Interface IXML
    ''' <summary>
    ''' Serializes the current object as XElement.
    ''' </summary>
    ''' <returns>XElement</returns>
    Function ToXMLRow() As XElement
End Interface
