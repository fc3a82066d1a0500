using System;

namespace GaldaVan
{
    /// <summary>
    /// A failing native call, with its code and the text that Document.CheckError gives it.
    /// </summary>
    public class DocumentException : Exception
    {
        private readonly Errors _error;

        public DocumentException(Errors error, string descreption) : base(descreption)
        {
            _error = error;
        }

        public Errors Error { get { return this._error; } }
        public string Descreption { get { return this.Message; } }
    }
}
