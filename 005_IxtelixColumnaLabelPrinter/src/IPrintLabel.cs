/*
 * Defines the COM contract for label printing: a host first sets Application, can check
 * IsActivated, then calls Print with an asset key.
 */
using Ixtelix.Columna.Api;
using System.ComponentModel;
using System.Runtime.InteropServices;

namespace Ixtelix.Columna.LabelPrinter
{
    [ComVisible(true)]
    [Guid("F7CE30E8-BBA7-4FE9-B827-A3EE0966E6D3")]
    public interface IPrintLabel
    {
        [Description("Gibt das \"Columna.Api.Application\"-Objekt zurück oder legt es fest.")]
        Application Application { get; set; }

        [Description("Gibt an, ob das Drucken von Etiketten aktiviert wurde.")]
        bool IsActivated { get; }

        /// <summary>
        /// PrintLabel returns 0 on success, -1 if settings fail to load, -2 for an invalid printer,
        /// -3 for argument errors and -4 otherwise.
        /// </summary>
        [Description("Druckt das Etikett mit der übergebenen Anlage.")]
        int Print(string assetKey);
    }
}
