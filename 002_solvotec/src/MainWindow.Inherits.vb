Imports solvotec.Core
Imports solvotec.Core.Soap.Types
Imports Infragistics.Win
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinToolbars
Imports solvotec.Publics
Imports System.Web.Services.Protocols
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Drawing.Imaging
Imports mdlBackground
Imports Gnostice.PDFOne
Imports System.Runtime.CompilerServices
Imports Matrix.Framework.SuperPool.API
Imports Matrix.Framework.SuperPool.API.Interface
Imports Matrix.Framework.SuperPool.API.Cache
Imports System.Management

Partial Public Class MainWindow
    Inherits System.Windows.Forms.Form

End Class
