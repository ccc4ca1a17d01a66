// Stands in for the CP core's request model (BoxRequestBase, TokenState, SessionHTTPMethod,
// RequestSuccessBlock, RequestErrorBlock), which no part holds; only what BoxGetFilesRequest calls,
// written from it. Nothing here sends a request.
using System;

namespace Infragistics
{
    public enum SessionHTTPMethod
    {
        GET
    }

    public delegate void RequestSuccessBlock(object result);

    public delegate void RequestErrorBlock(Exception error);

    public class TokenState
    {
        public string AdditionalIdentifier { get; set; }
    }

    public abstract class BoxRequestBase
    {
        protected BoxRequestBase(string name, TokenState token, RequestSuccessBlock success, RequestErrorBlock error)
        {
            Name = name;
            TokenState = token;
            Success = success;
            Error = error;
        }

        public string Name { get; private set; }

        public TokenState TokenState { get; private set; }

        public RequestSuccessBlock Success { get; private set; }

        public RequestErrorBlock Error { get; private set; }

        // The fields the server is asked to return.
        public string Fields { get; set; }

        public abstract SessionHTTPMethod ResolveHTTPMethod();

        public abstract string ResolveAction();

        public abstract CPDictionary ResolveParams();

        public abstract object ProcessJSONResponse(CPJSONObject response);
    }
}
