/*
 * Runs the HTTP calls for the service layer and turns each reply into a ResultModel. Callers get a
 * request with the bearer header from MakeRequest, add any body, then pass it to ExecuteRequest.
 * ExecuteRequest runs it synchronously and has SetReturnRequest fill in the status, body, success
 * flag and a short error text. SetReturnException fills the same model when a call throws instead.
 */
using Newtonsoft.Json.Linq;
using RestSharp;
using System;
using System.Net;
using System.Text;
using QuadeRix.Api.Models;

namespace QuadeRix.Api.Service
{
    internal static class RequestService
    {
        internal static RestRequest MakeRequest(Method method, string token)
        {
            var request = new RestRequest(method);
            request.AddHeader("Authorization", "Bearer " + token);

            return request;
        }

        internal static ResultModel ExecuteRequest(string url, RestRequest request)
        {
            var objRet = new ResultModel();
            var client = new RestClient(url);
            // -1 lets the call wait for the server with no time limit, so the caller's thread is
            // held until a reply or transport error arrives.
            client.Timeout = -1;
            IRestResponse response = client.Execute(request);            
            // Only 200 counts as success, so a 201 Created or 204 No Content reply gets Success
            // false and goes through the error parsing below.
            SetReturnRequest(objRet, response, HttpStatusCode.OK);
            return objRet;
        }

        private static void SetReturnRequest(ResultModel objRet, IRestResponse response, params HttpStatusCode[] listSucess)
        {
            if (objRet == null)
                objRet = new ResultModel();

            objRet.CodeHttp = response.StatusCode;
            objRet.MessageHttp = response.StatusDescription;
            objRet.Data = response.Content;

            bool isSuccess = false;
            foreach(var httpCode in listSucess)
            {
                if(response.StatusCode == httpCode)
                {
                    isSuccess = true;
                }
            }
            objRet.Success = isSuccess;

            StringBuilder saidaErro = new StringBuilder();

            try
            {
                if (!objRet.Success)
                {
                    if (string.IsNullOrEmpty(objRet.MessageHttp))
                    {
                        // This fallback also keeps MessageHttp non-null, which the ToLower
                        // comparisons below rely on.
                        objRet.MessageHttp = "Internal API error";
                    }

                    if (response.ErrorException != null && !string.IsNullOrEmpty(response.ErrorException.Message))
                    {
                        saidaErro.AppendLine(response.ErrorException.Message);
                    }

                    if (!string.IsNullOrEmpty(objRet.Data))
                    {
                        // A body that is not a JSON object, such as an HTML error page, throws
                        // here; the catch only logs it, so MessageException keeps just the
                        // transport error text, if any.
                        var jobject = JObject.Parse(objRet.Data);

                        string codeError = "";
                        string title = "";
                        string message = "";

                        if (jobject.ContainsKey("error_code")) codeError = jobject["error_code"].ToString();
                        if (jobject.ContainsKey("message")) message = jobject["message"].ToString();

                        // Example: a 400 reply with description Bad Request and body
                        // {"error_code":"bad request","message":"Id inválido"} skips the code,
                        // which matches MessageHttp ignoring case, and keeps only Id inválido.
                        if (!string.IsNullOrEmpty(codeError) && !codeError.ToLower().Equals(objRet.MessageHttp.ToLower()))
                        {
                            saidaErro.AppendLine(codeError);
                        }

                        if (!string.IsNullOrEmpty(message) && !message.ToLower().Equals(objRet.MessageHttp.ToLower())
                            && !message.ToLower().Equals(codeError.ToLower()) && !message.ToLower().Equals(title.ToLower()))
                        {
                            saidaErro.AppendLine(message);
                        }
                    }
                }
            }
            catch (Exception e)
            {
                Console.WriteLine(e.Message);
            }

            // Trim drops the trailing newline left by AppendLine, and a successful call ends with
            // an empty string.
            objRet.MessageException = saidaErro.ToString()?.Trim();
        }

        internal static void SetReturnException(ResultModel objRet, Exception ex)
        {
            if (objRet == null)
                objRet = new ResultModel();

            objRet.Success = false;
            objRet.CodeHttp = HttpStatusCode.InternalServerError;
            objRet.MessageHttp = "Internal API error";
            objRet.MessageException = ex.Message;
        }
    }
}
