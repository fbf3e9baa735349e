Imports System.Threading


Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    'ListViewを使用するための定義　フォームのデザイナでも追加ができる

End Class
