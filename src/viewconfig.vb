' Declares viewconfig, an empty class with no fields or members.
Imports System.Web

Imports System.Xml.Serialization

Public Class viewconfig


End Class
