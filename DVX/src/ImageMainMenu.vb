Imports System.ComponentModel
Imports DotNetHelp

Public Class ImageMainMenu
      Inherits MainMenu
      ''' <summary>
      ''' Holds the reference set through ImageList; this class only stores and returns it and never
      ''' uses it otherwise.
      ''' </summary>
      Private mImageList As ImageList

      ''' <summary>
      ''' The category attribute places ImageList under that heading in a property grid.
      ''' </summary>
      <CategoryAttribute("_Extended Properies")> _
      Public Property ImageList() As ImageList
          Get
              Return mImageList
          End Get
          Set(ByVal Value As ImageList)
              mImageList = Value
          End Set
      End Property
      Public ReadOnly Property MenuItemsAll() As ArrayList
          Get
              ' The list is computed on every access and is not cached.
              Return MenuHelp.GetItems(Me)
          End Get
      End Property
  End Class
