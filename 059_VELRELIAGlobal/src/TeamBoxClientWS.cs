using VELRELIA.DataClass;
using LitJson;
using Microsoft.VisualBasic.CompilerServices;
using System;
using System.Data;
using System.IO;
using System.Net;
using System.Text;

namespace VELRELIA.Global
{
    public class TeamBoxClientWS
    {

        public enum ProxyUsed { Undefined = -1, NoProxy = 0, SystemProxy = 1, TurboProxy = 2 }

        private static string Token;
        public static string AdresseIp = null;
        public static int User_Id;
        public static string User_Pwd;
        public static WebProxy Proxy;
        private static ProxyUsed ProxyDefined = ProxyUsed.Undefined;

        public TeamBoxClientWS()
        {

        }

        private static ProxyUsed FindProxy()
        {
            ProxyUsed returnValue;
            try
            {
                GetTokenWS(null);
                returnValue = ProxyUsed.NoProxy;
            }
            catch (WebException exWeb)
            {
                try
                {
                    GetTokenWS((WebProxy)WebRequest.DefaultWebProxy);
                    returnValue = ProxyUsed.SystemProxy;
                }
                catch (Exception)
                {
                    if (Proxy != null)
                    {
                        GetTokenWS(Proxy);
                        returnValue = ProxyUsed.TurboProxy;
                    }
                    else
                        throw exWeb;
                }
            }

            return returnValue;
        }

        public static string GetToken()
        {
            // Si le proxy n'est pas encore défini, l'appel du Web Service pour récupérer le token le
            // teste automatiquement
            if (ProxyDefined == ProxyUsed.Undefined)
                ProxyDefined = FindProxy();

            switch (ProxyDefined)
            {
                case ProxyUsed.NoProxy: return GetTokenWS(null);
                case ProxyUsed.SystemProxy: return GetTokenWS((WebProxy)WebRequest.DefaultWebProxy);
                default: return GetTokenWS(Proxy);
            }
        }

        private static string GetTokenWS(WebProxy proxy)
        {
            string returnValue;
            // On utilise le token déjà récupéré
            if (!string.IsNullOrEmpty(Token))
                returnValue = Token;
            else
            {
                // On crée une requête pour le Web Service, avec le lien /api
                var rqt = (HttpWebRequest)WebRequest.Create("http://" + AdresseIp + "/lorbevo/ws/api/login");
                // On spécifie le type de requête
                rqt.Method = "POST";
                rqt.Proxy = proxy;

                // Corps du message :
                string dataJson = "{\"identifiant\": \"" + User_Id + "\", \"mdp\" : \"" + User_Pwd + "\", \"from\" : \"2\"}";
                var data1 = Encoding.UTF8.GetBytes(dataJson);
                // Type du message : Json/json
                rqt.ContentType = "application/json";
                // Taille du corps du message
                rqt.ContentLength = data1.Length;
                // Timeout de la connexion.
                rqt.Timeout = 3000;
                // Voir : http://stackoverflow.com/a/17776613
                rqt.ServicePoint.Expect100Continue = false;
                // On récupère le stream pour appliquer les données
                var stream = rqt.GetRequestStream();
                stream.Write(data1, 0, data1.Length);
                stream.Close();
                // On envoi notre requête et on applique sur l'objet "reponse" qui contient le résultat
                var res = rqt.GetResponse();
                // On récupère le contenu du résultat
                stream = res.GetResponseStream();
                // On va lire le contenu avec un StreamReader
                var reader = new StreamReader(stream);
                // On lit tout ce qu'il y a sur notre flux avec "ReadToEnd"
                string result = reader.ReadToEnd();
                // On ferme le flux
                reader.Close();
                stream.Close();
                // On ferme la connexion à l'API
                res.Close();
                Token = (string)JsonMapper.ToObject(result)["token"];
                returnValue = Token;
            }
            return returnValue;
        }

        public static DataSet RestCallDataSet(string resourceUrl)
        {
            string result = RestCall<string>(resourceUrl, "GET", "application/xml");
            DataSet dataSet = new DataSet();
            if (!string.IsNullOrEmpty(result))
            {
                var stringReader = new StringReader(result);
                dataSet.ReadXml(stringReader);
            }
            return dataSet;
        }

        public static JsonData RestCall(string resourceUrl)
        {
            return RestCall<JsonData>(resourceUrl, "GET");
        }

        public static T RestCallGet<T>(string resourceUrl)
        {
            return RestCall<T>(resourceUrl, "GET");
        }

        public static Resultat RestCallPost(string resourceUrl, string postData)
        {
            return RestCall<Resultat>(resourceUrl, "POST", "application/json", postData);
        }

        public static Resultat RestCallPut(string resourceUrl, string postData)
        {
            return RestCall<Resultat>(resourceUrl, "PUT", "application/json", postData);
        }

        public static Resultat RestCallDelete(string resourceUrl)
        {
            return RestCall<Resultat>(resourceUrl, "DELETE");
        }

        public static T RestCall<T>(string resourceUrl, string method)
        {
            return RestCall<T>(resourceUrl, method, "application/json");
        }

        public static T RestCall<T>(string resourceUrl, string method, string contentType, string postData = null)
        {
            // Si le proxy n'est pas encore défini, l'appel du Web Service pour récupérer le token le
            // teste automatiquement
            if (ProxyDefined == ProxyUsed.Undefined)
                ProxyDefined = FindProxy();

            switch (ProxyDefined)
            {
                case ProxyUsed.NoProxy: return RestCallWS<T>(resourceUrl, method, contentType, postData, null);
                case ProxyUsed.SystemProxy: return RestCallWS<T>(resourceUrl, method, contentType, postData, (WebProxy)WebRequest.DefaultWebProxy);
                default: return RestCallWS<T>(resourceUrl, method, contentType, postData, Proxy);
            }
        }

        public static T RestCallWS<T>(string resourceUrl, string method, string contentType, string postData = null, WebProxy proxy = null)
        {
            T returnValue;
            try
            {
                if (resourceUrl == null)
                {
                    returnValue = default(T);
                    return returnValue;
                }
                var rqt = (HttpWebRequest)WebRequest.Create("http://" + AdresseIp + "/lorbevo/ws/api" + resourceUrl);
                // On spécifie le type de requête
                rqt.Method = method;
                rqt.Accept = contentType + "; charset=utf-8";
                rqt.ContentType = contentType;
                if (resourceUrl.ToLower().Contains("cafeteria") || resourceUrl.ToLower().Contains("hotes") || resourceUrl.ToLower().Contains("salto"))
                    rqt.Timeout = 30000;
                else
                    rqt.Timeout = 3000;
                rqt.Headers.Add(HttpRequestHeader.Authorization, "Bearer " + GetToken());
                // Voir : http://stackoverflow.com/a/17776613
                rqt.ServicePoint.Expect100Continue = false;

                rqt.Proxy = proxy;

                HttpWebResponse r;
                try
                {
                    if (method == "POST" || method == "PUT")
                    {
                        var corpsMessageJson = Encoding.UTF8.GetBytes(postData);
                        rqt.ContentType = "application/json";
                        rqt.ContentLength = corpsMessageJson.Length;
                        // On récupère le stream pour appliquer les données
                        var rs = rqt.GetRequestStream();
                        rs.Write(corpsMessageJson, 0, corpsMessageJson.Length);
                        rs.Close();
                    }
                    // On envoi notre requête et on applique sur l'objet "reponse" qui contient le résultat
                    r = (HttpWebResponse)rqt.GetResponse();
                }
                catch (WebException ex)
                {
                    HttpWebResponse response = (HttpWebResponse)ex.Response;
                    HttpStatusCode status = default(HttpStatusCode);
                    if (response != null)
                        status = response.StatusCode;
                    if (status == default(HttpStatusCode) || status == HttpStatusCode.NotFound)
                        throw new Exception("Ressource introuvable (/lorbevo/ws/api" + resourceUrl + ")");
                    else if (status == HttpStatusCode.Unauthorized) // 401
                    {
                        Token = null;// Peut-être que le token n'est plus valide ? On retente avec un nouveau token
                        rqt = (HttpWebRequest)WebRequest.Create("http://" + AdresseIp + "/lorbevo/ws/api" + resourceUrl);
                        rqt.Method = method;
                        rqt.Accept = contentType + "; charset=utf-8";
                        rqt.ContentType = contentType;
                        rqt.Headers.Add(HttpRequestHeader.Authorization, "Bearer " + GetToken());
                        rqt.ServicePoint.Expect100Continue = false;
                        r = (HttpWebResponse)rqt.GetResponse();
                    }
                    else
                        throw ex;
                }
                // On récupère le contenu du résultat
                var stream = r.GetResponseStream();
                // On va lire le contenu avec un StreamReader
                var reader = new StreamReader(stream);
                // On lit tout ce qu'il y a sur notre flux avec "ReadToEnd"
                string result = reader.ReadToEnd();
                // On ferme le flux
                reader.Close();
                stream.Close();
                // On ferme la connexion à l'API
                r.Close();
                if (contentType == "application/json")
                {
                    if (typeof(T).Equals(typeof(string)))
                    {
                        returnValue = (T)(object)result;
                    }
                    else
                        returnValue = JsonMapper.ToObject<T>(result);
                }
                else
                    returnValue = Conversions.ToGenericParameter<T>(result);
            }
            catch (WebException ex)
            {
                HttpWebResponse errorResponse = (HttpWebResponse)ex.Response;

                string message = "Erreur lors de l'appel au Web Service http://" + AdresseIp + "/lorbevo/ws/api" + resourceUrl;
                if (errorResponse != null)
                {
                    try
                    {
                        using (StreamReader reader = new StreamReader(ex.Response.GetResponseStream())) // using permet de fermer le flux
                        {
                            message = reader.ReadToEnd();
                        }
                    }
                    catch (Exception ex2)
                    {
                        throw ex2;
                    }
                }
                throw new Exception(message);
            } // Catch

            return returnValue;
        }
    }

}
