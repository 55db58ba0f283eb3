using System;
using System.Collections.Generic;
using System.Linq;
using System.Threading.Tasks;
using Erp.Models;
using Xamarin.Forms;
using System.Net.Http.Headers;
using System.Net.Http;
using Erp.Exceptions;
using System.Net;
using Polly;
using Connectivity = Xamarin.Essentials.Connectivity;
using Newtonsoft.Json.Linq;
using Newtonsoft.Json;
using SQLite;
using Erp.Persistance;
using System.Text;

namespace Erp.Services
{

    /// <summary>
    /// Clase que maneja las peticiones al servidor y al almacenamiento de datos
    /// </summary>
    public class WebDataService : IDataService
    {
        #region private properties and fiels

        /// <summary>
        /// Propiedad que permite el acceso al Httpclient
        /// </summary>
        private HttpClient httpClient;
        private HttpClient Client
        {
            get
            {
                return httpClient ?? (httpClient = new HttpClient(new HttpClientHandler())
                {
                    Timeout = TimeSpan.FromMinutes(1)
                });
            }
        }

        /// <summary>
        /// Variable que permite el acceso a la interfaz de utilizar el acceso a la base de datos
        /// </summary>
        private SQLiteAsyncConnection dbConnection;

        /// <summary>
        /// Propiedad que nos devuelve la conexión a la base de datos
        /// </summary>
        private SQLiteAsyncConnection DbConnection
        {
            get
            {
                return dbConnection ?? DependencyService.Get<ISQLiteDb>().GetConnection();
            }
        }

        /// <summary>
        /// Propiedad de acceso a la clase App
        /// </summary>
        private App App
        {
            get
            {
                return Application.Current as App;
            }
        }

        /// <summary>
        /// Propiedad que guarda la URL del servidor de empresa: el ajuste ERP_COMPANY_SERVER_URL,
        /// o el servidor de esta máquina si no está puesto.
        /// </summary>
        public static string companyServerUrl => Environment.GetEnvironmentVariable("ERP_COMPANY_SERVER_URL") ?? "http://127.0.0.1:5080/api/";

        
        #endregion

        #region IDataService methods

        /// <summary>
        /// Este método pide la URL del servidor y el modo demo al servidor de empresa.
        /// En caso de no tener internet devuelve error y en caso de cualquier otro error de servidor nos pide reintentarlo de nuevo.
        /// </summary>
        /// <param name="code">Código de empresa</param>
        /// <returns>Devuelve el objeto company</returns>
        public async Task<Company> GetCompanyAsync(string code)
        {
            Company company = null;

            if (!CheckInternetConnection())
            {
                throw new Exception("No hay conexión a internet");
            }

            var policyResult = Polly.Policy
                .Handle<HttpRequestException>()
                .WaitAndRetryAsync(3, attempt => TimeSpan.FromSeconds(2));
            HttpResponseMessage response = await policyResult.ExecuteAsync(async () => await Client.GetAsync(companyServerUrl + "Empresa/get?codigo=" + code));
            if (response.IsSuccessStatusCode)
            {
                company = Company.SingleFromJson(await response.Content.ReadAsStringAsync());
                await this.DbConnection.CreateTableAsync<Company>();
                await this.DbConnection.DeleteAllAsync<Company>();
                await this.DbConnection.InsertAsync(company);
               
            }
            else
            {
                ManageResponseCode(response.StatusCode);           
            }

            return company;

        }

        /// <summary>
        /// Este método hace el login y devuelve el usuario si el login es correcto. 
        /// En caso de no tener internet devuelve error.
        /// </summary>
        /// <param name="userName"></param>
        /// <param name="password"></param>
        /// <returns>Nos devuelve de vuelta el usuario del servicio WEB</returns>
        public async Task<LoggedUser> LoginAsync(string userName, string password)
        {
            CheckServerUrl();

            var keyValues = new List<KeyValuePair<string, string>>
            {
                new KeyValuePair<string, string>("Username", userName),
                new KeyValuePair<string, string>("Password", password)
            };
            var httpContent = new FormUrlEncodedContent(keyValues);

            LoggedUser loggedUser = null;

            if (!CheckInternetConnection())
            { 
                throw new Exception("No hay conexión a internet");
            }

            var policyResult = Polly.Policy
               .Handle<HttpRequestException>().WaitAndRetryAsync(3, attempt => TimeSpan.FromSeconds(2));
            HttpResponseMessage response = await policyResult.ExecuteAsync(async () => await Client.PostAsync(App.ServerUrl + "login/authenticate", httpContent));

            if (response.IsSuccessStatusCode)
            {
                loggedUser = LoggedUser.FromJson(await response.Content.ReadAsStringAsync());
            }

            return loggedUser;
        }

        /// <summary>
        /// Obtiene las incidencias del servidor y las devuelve en una lista
        /// En caso de no tener internet devuelve error y en caso de cualquier otro error de servidor nos pide reintentarlo de nuevo.
        /// </summary>
        /// <returns></returns>
        public async Task<IEnumerable<Incidence>> GetIncidencesAsync()
        {
            //Devolver error en caso de no estar el servidor seleccionado.
            CheckServerUrl();

            //Devolver error en caso de no tener conexión a internet
            if (!CheckInternetConnection())
            {
                throw new Exception("No hay conexión a internet");
            }

            //Añadir autentificación BEARER con token de login
            Client.DefaultRequestHeaders.Authorization = new AuthenticationHeaderValue("Bearer", this.App.Token);
            HttpResponseMessage response = null;


            var policyResult = Polly.Policy
                .Handle<HttpRequestException>()
                .WaitAndRetryAsync(3, retryAttempt => TimeSpan.FromSeconds(Math.Pow(3, retryAttempt)));
            response = await policyResult.ExecuteAsync(async () => await Client.GetAsync($"{App.ServerUrl}incidencia/list?IdUsuario={this.App.UserID}"));


            var all = Enumerable.Empty<Incidence>().ToArray();

            if (response.IsSuccessStatusCode)
            {
                all = Incidence.FromJson(await response.Content.ReadAsStringAsync());
                await this.DbConnection.CreateTableAsync<Incidence>();
                await this.DbConnection.DeleteAllAsync<Incidence>();
                await this.DbConnection.InsertAllAsync(all);


                //Guardar fecha de actualización
                await InsertOrUpdateUpdateDataAsync(new UpdateData { TableName = "Incidence", LastUpdateDate = DateTime.Now });

                
            }
            else
            {
                ManageResponseCode(response.StatusCode);
            }
            return all;

        }
        
        /// <summary>
        /// Este método devuelve las respuestas de la tabla en el servidor `respuestas`, se puede filtrar por idTarea.
        /// En caso de no tener internet devuelve error y en caso de cualquier otro error de servidor nos pide reintentarlo de nuevo.
        /// </summary>
        /// <param name="idUserTask"></param>
        /// <returns></returns>
        public async Task<IEnumerable<Answer>> GetAnswersAsync(int idUserTask)
        {
            //Devolver error en caso de no estar el servidor seleccionado.
            CheckServerUrl();

            //Devolver error en caso de no tener conexión a internet
            if (!CheckInternetConnection())
            {
                throw new Exception("No hay conexión a internet");
            }

            //Añadir autentificación BEARER con token de login
            Client.DefaultRequestHeaders.Authorization = new AuthenticationHeaderValue("Bearer", this.App.Token);

            var all = Enumerable.Empty<Answer>().ToArray();


            var policyResult = Polly.Policy
                .Handle<HttpRequestException>()
                .WaitAndRetryAsync(3, retryAttempt => TimeSpan.FromSeconds(Math.Pow(3, retryAttempt)));
            HttpResponseMessage response = await policyResult.ExecuteAsync(async () => await Client.GetAsync($"{App.ServerUrl}respuestas/list?IdTarea={idUserTask}"));
            if (response.IsSuccessStatusCode)
            {
                all = Answer.FromJson(await response.Content.ReadAsStringAsync());
                await this.DbConnection.CreateTableAsync<Answer>();
                await this.DbConnection.DeleteAllAsync<Answer>();
                await this.DbConnection.InsertAllAsync(all);
            
                //Guardar fecha de actualización
                await InsertOrUpdateUpdateDataAsync(new UpdateData { TableName = "Answer", LastUpdateDate = DateTime.Now });
                
            }
            else
            {
                ManageResponseCode(response.StatusCode);
            }
            return all;
        }
        
        /// <summary>
        /// Método que guarda una incidencia en el servidor por POST (crear o actualizar).
        /// Primero se guarda en local en base de datos y luego se guarda en el servidor. 
        /// En caso de no tener internet guarda la petición en la base de datos para poder enviarlo posteriormente y devuelve error.
        /// En caso de error de comunicación con los controladores de ERP devuelve un error y lo guarda en base de datos para enviarlo posteriormente.
        /// </summary>
        /// <param name="incidence"></param>
        /// <returns>El ID de la tabla incidencia en el servidor (tabla incidencia)</returns>
        public async Task<int> SaveIncidenceAsync(Incidence incidence)
        {
            string urlAPI;

            //Devolver error en caso de no estar el servidor seleccionado.
            CheckServerUrl();

            //Añadir autentificación BEARER con token de login
            Client.DefaultRequestHeaders.Authorization = new AuthenticationHeaderValue("Bearer", this.App.Token);

            var data = Serialize.ToJson(incidence);

            int idIncidencia = 0;

            //Guardar en base de datos en local
            if (incidence.IdApp == 0)
            {
                //Si la incidencia es nueva insertarla
                await DbConnection.InsertAsync(incidence);
            }
            else
            {
                //Si la incidencia ya existe actualizarla
                await DbConnection.UpdateAsync(incidence);
            }

            if (!CheckInternetConnection())
            {
                //Guardar la petición en base de datos para posteriormente enviarla
                urlAPI = $"{App.ServerUrl}incidencia/createupdate";
                await CreatePendingAPIQuery(urlAPI, data);
                throw new ErpCustomException("No se ha podido enviar al servidor, pero se ha añadido a la lista de peticiones pendientes.", false);
            }

            var policyResult = Polly.Policy
            .Handle<HttpRequestException>()
            .WaitAndRetryAsync(3, retryAttempt => TimeSpan.FromSeconds(Math.Pow(3, retryAttempt)));
            HttpResponseMessage response = await policyResult.ExecuteAsync(async () => await Client.PostAsync(App.ServerUrl + "incidencia/createupdate", new StringContent(data, Encoding.UTF8, "Application/json")));
            if (response.IsSuccessStatusCode)
            {
                idIncidencia = Convert.ToInt32(await response.Content.ReadAsStringAsync());
                if (idIncidencia != 0)
                {
                    incidence.Id = idIncidencia;
                    //Actualizar en base local con el id de incidencia recibido del servidor
                    await DbConnection.UpdateAsync(incidence);
                }
            }
            else
            {
                //Guardar la petición en base de datos para posteriormente enviarla
                urlAPI = $"{App.ServerUrl}incidencia/createupdate";
                await ManageResponseCode(response.StatusCode, urlAPI, data);
            }
            return idIncidencia;
        }

        /// <summary>
        /// Obtiene las tareas del usuario del servidor y las guarda en la base de datos local.
        /// En caso de no tener internet devuelve error y en caso de cualquier otro error de servidor nos pide reintentarlo de nuevo.
        /// </summary>
        /// <returns>Devuelve true si la petición ha ido bien</returns>
        public async Task<bool> GetUserTasksAsync()
        {
            //Devolver error en caso de no estar el servidor seleccionado.
            CheckServerUrl();

            //Devolver error en caso de no tener conexión a internet
            if (!CheckInternetConnection())
            {
                throw new Exception("No hay conexión a internet");
            }

            //Añadir autentificación BEARER con token de login
            Client.DefaultRequestHeaders.Authorization = new AuthenticationHeaderValue("Bearer", this.App.Token);

            var policyResult = Polly.Policy
                .Handle<HttpRequestException>()
                .WaitAndRetryAsync(3, retryAttempt => TimeSpan.FromSeconds(Math.Pow(3, retryAttempt)));
            HttpResponseMessage response = await policyResult.ExecuteAsync(async () => await Client.GetAsync($"{App.ServerUrl}tarea/list?IdUsuario={this.App.UserID}"));

            var all = Enumerable.Empty<UserTask>().ToArray();

            if (response.IsSuccessStatusCode)
            {
                all = UserTask.FromJson(await response.Content.ReadAsStringAsync());
                await this.DbConnection.CreateTableAsync<UserTask>();
                await this.DbConnection.DeleteAllAsync<UserTask>();
                await this.DbConnection.InsertAllAsync(all);

                //Guardar fecha de actualización
                await InsertOrUpdateUpdateDataAsync(new UpdateData { TableName = "UserTask", LastUpdateDate = DateTime.Now });
            }
            else
            {
                ManageResponseCode(response.StatusCode);
            }
            return response.IsSuccessStatusCode;
        }

        /// <summary>
        /// Obtiene los componentes de una tarea del servidor y los guarda en la base de datos local.
        /// En caso de no tener internet devuelve error y en caso de cualquier otro error de servidor nos pide reintentarlo de nuevo.
        /// </summary>
        /// <param name="idUserTask"></param>
        /// <returns></returns>
        public async Task<IEnumerable<UserTaskComponent>> GetUserTaskComponentsAsync(int idUserTask)
        {
            //Devolver error en caso de no estar el servidor seleccionado.
            CheckServerUrl();

            //Devolver error en caso de no tener conexión a internet
            if (!CheckInternetConnection())
            {
                throw new Exception("No hay conexión a internet");
            }

            //Añadir autentificación BEARER con token de login
            Client.DefaultRequestHeaders.Authorization = new AuthenticationHeaderValue("Bearer", this.App.Token);

            var policyResult = Polly.Policy
                .Handle<HttpRequestException>()
                .WaitAndRetryAsync(3, retryAttempt => TimeSpan.FromSeconds(Math.Pow(3, retryAttempt)));
            HttpResponseMessage response = await policyResult.ExecuteAsync(async () => await Client.GetAsync($"{App.ServerUrl}tareacomponent/list?IdTarea={idUserTask}"));

            var all = Enumerable.Empty<UserTaskComponent>().ToArray();

            if (response.IsSuccessStatusCode)
            {
                all = UserTaskComponent.FromJson(await response.Content.ReadAsStringAsync());
                await this.DbConnection.CreateTableAsync<UserTaskComponent>();
                await this.DbConnection.DeleteAllAsync<UserTaskComponent>();
                await this.DbConnection.InsertAllAsync(all);

                //Guardar fecha de actualización
                await InsertOrUpdateUpdateDataAsync(new UpdateData { TableName = "UserTaskComponent", LastUpdateDate = DateTime.Now });
            }
            else
            {
                ManageResponseCode(response.StatusCode);
            }
            return all;
        }

        /// <summary>
        /// Obtiene los equipos de una tarea del servidor y los guarda en la base de datos local.
        /// En caso de no tener internet devuelve error y en caso de cualquier otro error de servidor nos pide reintentarlo de nuevo.
        /// </summary>
        /// <param name="idUserTask"></param>
        /// <returns></returns>
        public async Task<IEnumerable<UserTaskEquipment>> GetUserTaskEquipmentsAsync(int idUserTask)
        {
            //Devolver error en caso de no estar el servidor seleccionado.
            CheckServerUrl();

            //Devolver error en caso de no tener conexión a internet
            if (!CheckInternetConnection())
            {
                throw new Exception("No hay conexión a internet");
            }

            //Añadir autentificación BEARER con token de login
            Client.DefaultRequestHeaders.Authorization = new AuthenticationHeaderValue("Bearer", this.App.Token);

            var policyResult = Polly.Policy
                .Handle<HttpRequestException>()
                .WaitAndRetryAsync(3, retryAttempt => TimeSpan.FromSeconds(Math.Pow(3, retryAttempt)));
            HttpResponseMessage response = await policyResult.ExecuteAsync(async () => await Client.GetAsync($"{App.ServerUrl}tareaequipo/list?IdTarea={idUserTask}"));

            var all = Enumerable.Empty<UserTaskEquipment>().ToArray();

            if (response.IsSuccessStatusCode)
            {
                all = UserTaskEquipment.FromJson(await response.Content.ReadAsStringAsync());
                await this.DbConnection.CreateTableAsync<UserTaskEquipment>();
                await this.DbConnection.DeleteAllAsync<UserTaskEquipment>();
                await this.DbConnection.InsertAllAsync(all);

                //Guardar fecha de actualización
                await InsertOrUpdateUpdateDataAsync(new UpdateData { TableName = "UserTaskEquipment", LastUpdateDate = DateTime.Now });
            }
            else
            {
                ManageResponseCode(response.StatusCode);
            }
            return all;
        }

        /// <summary>
        /// Método que guarda una tarea en local y la envía al servidor.
        /// En caso de no tener internet guarda la petición en la base de datos para poder enviarlo posteriormente y devuelve error.
        /// En caso de error de comunicación con los controladores de ERP devuelve un error y lo guarda en base de datos para enviarlo posteriormente.
        /// </summary>
        /// <param name="userTask"></param>
        /// <returns>El ID de la tarea en el servidor</returns>
        public async Task<int> SaveUserTaskAsync(UserTask userTask)
        {
            string urlAPI;

            //Devolver error en caso de no estar el servidor seleccionado.
            CheckServerUrl();

            //Añadir autentificación BEARER con token de login
            Client.DefaultRequestHeaders.Authorization = new AuthenticationHeaderValue("Bearer", this.App.Token);

            var data = Serialize.ToJson(userTask);

            int idUserTask = 0;

            //Actualizar en base de datos en local
            await DbConnection.UpdateAsync(userTask);

            if (!CheckInternetConnection())
            {
                //Guardar la petición en base de datos para posteriormente enviarla
                urlAPI = $"{App.ServerUrl}tarea/createupdate";
                await CreatePendingAPIQuery(urlAPI, data);
                throw new ErpCustomException("No se ha podido enviar al servidor, pero se ha añadido a la lista de peticiones pendientes.", false);
            }

            var policyResult = Polly.Policy
                .Handle<HttpRequestException>()
                .WaitAndRetryAsync(3, retryAttempt => TimeSpan.FromSeconds(Math.Pow(3, retryAttempt)));
            HttpResponseMessage response = await policyResult.ExecuteAsync(async () => await Client.PostAsync(App.ServerUrl + "tarea/createupdate", new StringContent(data, Encoding.UTF8, "Application/json")));
            if (response.IsSuccessStatusCode)
            {
                idUserTask = Convert.ToInt32(await response.Content.ReadAsStringAsync());
                userTask.Id = idUserTask;
                //Actualizar en base local con el UserTask.id recibido del servidor
                await DbConnection.UpdateAsync(userTask);
            }
            else
            {
                //Guardar la petición en base de datos para posteriormente enviarla
                urlAPI = $"{App.ServerUrl}tarea/createupdate";
                await ManageResponseCode(response.StatusCode, urlAPI, data);
            }
            return idUserTask;
        }

        /// <summary>
        /// Este método manda a la base de datos las horas dedicadas a realizar una tarea en el servidor.
        /// Se puede usar para mandar mas de un valor en un mismo día.
        /// En caso de no tener internet guarda la petición en la base de datos para poder enviarlo posteriormente y devuelve error.
        /// En caso de error de comunicación con los controladores de ERP devuelve un error y lo guarda en base de datos para enviarlo posteriormente.
        /// </summary>
        /// <param name="userTaskHours"></param>
        /// <returns>El ID de la fila creada en la tabla tareatiempo en el servidor</returns>
        public async Task<int> CreateUserTaskHoursAsync(UserTaskHours userTaskHours)
        {
            string urlAPI;

            //Devolver error en caso de no estar el servidor seleccionado.
            CheckServerUrl();

            //Añadir autentificación BEARER con token de login
            Client.DefaultRequestHeaders.Authorization = new AuthenticationHeaderValue("Bearer", this.App.Token);

            var data = Serialize.ToJson(userTaskHours);

            int idUserTaskHours = 0;

            if (!CheckInternetConnection())
            {
                //Guardar la petición en base de datos para posteriormente enviarla
                urlAPI = $"{App.ServerUrl}tareatiempo/create";
                await CreatePendingAPIQuery(urlAPI, data);
                throw new ErpCustomException("No se ha podido enviar al servidor, pero se ha añadido a la lista de peticiones pendientes.", false);
            }

            var policyResult = Polly.Policy
                .Handle<HttpRequestException>()
                .WaitAndRetryAsync(3, retryAttempt => TimeSpan.FromSeconds(Math.Pow(3, retryAttempt)));
            HttpResponseMessage response = await policyResult.ExecuteAsync(async () => await Client.PostAsync(App.ServerUrl + "tareatiempo/create", new StringContent(data, Encoding.UTF8, "Application/json")));
            if (response.IsSuccessStatusCode)
            {
                idUserTaskHours = Convert.ToInt32(await response.Content.ReadAsStringAsync());

            }
            else
            {
                //Guardar la petición en base de datos para posteriormente enviarla
                urlAPI = $"{App.ServerUrl}tareatiempo/create";
                await ManageResponseCode(response.StatusCode, urlAPI, data);
            }
            return idUserTaskHours;
        }
        
        /// <summary>
        /// Método que envía los datos de las horas trabajadas al servidor y nos devuelve el id de la tabla horastrabajadas donde se ha guardado.
        /// En caso de no tener internet guarda la petición en la base de datos para poder enviarlo posteriormente y devuelve error.
        /// En caso de error de comunicación con los controladores de ERP devuelve un error y lo guarda en base de datos para enviarlo posteriormente.
        /// </summary>
        /// <param name="currentWorkingHours"></param>
        /// <returns>Devuelve el id del la tabla horastrabajadas donde se ha guardado el registro</returns>
        public async Task<int> CreateWorkingHoursAsync(WorkingHours currentWorkingHours)
        {
            string urlAPI;

            //Devolver error en caso de no estar el servidor seleccionado.
            CheckServerUrl();

            //Añadir autentificación BEARER con token de login
            Client.DefaultRequestHeaders.Authorization = new AuthenticationHeaderValue("Bearer", this.App.Token);

            var data = Serialize.ToJson(currentWorkingHours);

            int idWorkingHours = 0;

            if (!CheckInternetConnection())
            {
                //Guardar la petición en base de datos para posteriormente enviarla
                urlAPI = $"{App.ServerUrl}horastrabajadas/create";
                await CreatePendingAPIQuery(urlAPI, data);
                throw new ErpCustomException("No se ha podido enviar al servidor, pero se ha añadido a la lista de peticiones pendientes.", false);
            }

            var policyResult = Polly.Policy
                .Handle<HttpRequestException>()
                .WaitAndRetryAsync(3, retryAttempt => TimeSpan.FromSeconds(Math.Pow(3, retryAttempt)));
            HttpResponseMessage response = await policyResult.ExecuteAsync(async () => await Client.PostAsync(App.ServerUrl + "horastrabajadas/create", new StringContent(data, Encoding.UTF8, "application/json")));
            if (response.IsSuccessStatusCode)
            {
                idWorkingHours = Convert.ToInt32(await response.Content.ReadAsStringAsync());

            }
            else
            {
                //Guardar la petición en base de datos para posteriormente enviarla
                urlAPI = $"{App.ServerUrl}horastrabajadas/create";
                await ManageResponseCode(response.StatusCode, urlAPI, data);
            }
            return idWorkingHours;
        }

        /// <summary>
        /// Este método guarda o crea un equipo de tarea (UTE) en local y lo envía al servidor por POST. El UTE en todo caso está ligado a una tarea de usuario
        /// y puede tener componetes; si el registro es nuevo se inserta en local y si no se actualiza.
        /// </summary>
        /// <param name="userTaskEquipment"></param>
        /// <returns>El registro UTE devuelto desde el servidor con el ID y otros valores asignados en el servidor</returns>
        public async Task<UserTaskEquipment> SaveUTEAsync(UserTaskEquipment userTaskEquipment)
        {
            //Devolver error en caso de no estar el servidor seleccionado.
            CheckServerUrl();

            //Añadir autentificación BEARER con token de login
            Client.DefaultRequestHeaders.Authorization = new AuthenticationHeaderValue("Bearer", this.App.Token);

            var data = Serialize.ToJson(userTaskEquipment);

            UserTaskEquipment savedUTE = new UserTaskEquipment();

            if (userTaskEquipment.Id == 0 && !userTaskEquipment.IdApp.HasValue)
            {
                //Si el registro es nuevo insertarlo
                await DbConnection.InsertAsync(userTaskEquipment);
            }
            else
            {
                //Si el registro ya existe actualizarlo
                await DbConnection.UpdateAsync(userTaskEquipment);
            }

            if (!CheckInternetConnection())
            {
                //Guardar la petición en base de datos para posteriormente enviarla
                var urlAPI = $"{App.ServerUrl}tareaequipo/createupdate";
                await CreatePendingAPIQuery(urlAPI, data);
                throw new ErpCustomException("No se ha podido enviar al servidor, pero se ha añadido a la lista de peticiones pendientes.", false);
            }

            var policyResult = Polly.Policy
                .Handle<HttpRequestException>()
                .WaitAndRetryAsync(3, retryAttempt => TimeSpan.FromSeconds(Math.Pow(3, retryAttempt)));
            HttpResponseMessage response = await policyResult.ExecuteAsync(async () => await Client.PostAsync(App.ServerUrl + "tareaequipo/createupdate", new StringContent(data, Encoding.UTF8, "application/json")));
            if (response.IsSuccessStatusCode)
            {
                savedUTE = UserTaskEquipment.SingleFromJson(await response.Content.ReadAsStringAsync());
                //Actualizar en base local con el registro recibido del servidor
                await DbConnection.UpdateAsync(savedUTE);
            }
            else
            {
                var urlAPI = $"{App.ServerUrl}tareaequipo/createupdate";
                await ManageResponseCode(response.StatusCode, urlAPI, data);
            }
            return savedUTE;
        }

        /// <summary>
        /// Este método envía las respuestas del cuestionario de satisfacción al servidor y nos devuelve las respuestas guardadas.
        /// Si no tienes internet, guarda la petición en la base de datos para enviarla posteriormente y devuelve error.
        /// En caso de error de comunicación con los controladores de ERP devuelve un error y lo guarda en base de datos para enviarlo posteriormente.
        /// </summary>
        /// <param name="answers"></param>
        /// <returns></returns>
        public async Task<Answer[]> SaveSurveyAsync(Answer[] answers)
        {
            //Devolver error en caso de no estar el servidor seleccionado.
            CheckServerUrl();

            //Añadir autentificación BEARER con token de login
            Client.DefaultRequestHeaders.Authorization = new AuthenticationHeaderValue("Bearer", this.App.Token);

            var data = Serialize.ToJson(answers);

            Answer[] answersUpdated = new Answer[answers.Length];

            if (!CheckInternetConnection())
            {
                //Guardar la petición en base de datos para posteriormente enviarla
                var urlAPI = $"{App.ServerUrl}respuestas/createupdate";
                await CreatePendingAPIQuery(urlAPI, data);
                throw new ErpCustomException("No se ha podido enviar al servidor, pero se ha añadido a la lista de peticiones pendientes.", false);
            }

            var policyResult = Polly.Policy
                .Handle<HttpRequestException>()
                .WaitAndRetryAsync(3, retryAttempt => TimeSpan.FromSeconds(Math.Pow(3, retryAttempt)));
            HttpResponseMessage response = await policyResult.ExecuteAsync(async () => await Client.PostAsync(App.ServerUrl + "respuestas/createupdate", new StringContent(data, Encoding.UTF8, "application/json")));
            if (response.IsSuccessStatusCode)
            {
                answersUpdated = Answer.FromJson(await response.Content.ReadAsStringAsync());
                
            }
            else
            {
                var urlAPI = $"{App.ServerUrl}respuestas/createupdate";
                await ManageResponseCode(response.StatusCode, urlAPI, data);
            }
            return answersUpdated;
        }

        /// <summary>
        /// Este método guarda los datos de la tabla Zonas en la tabla zonas de la base de datos, se usa para cargar todos los datos de un cliente
        /// al PDA. Devuelve true dependiendo del estado de la consulta.
        /// </summary>
        /// <returns></returns>
        public async Task<bool> GetClientZoneDataAsync()
        {
            //Devolver error en caso de no estar el servidor seleccionado.
            CheckServerUrl();

            //Devolver error en caso de no tener conexión a internet
            if (!CheckInternetConnection())
            {
                throw new Exception("No hay conexión a internet");
            }

            //Añadir autentificación BEARER con token de login
            Client.DefaultRequestHeaders.Authorization = new AuthenticationHeaderValue("Bearer", this.App.Token);
            HttpResponseMessage responseZone = null;
            
            var policyResult = Polly.Policy
                .Handle<HttpRequestException>()
                .WaitAndRetryAsync(3, retryAttempt => TimeSpan.FromSeconds(Math.Pow(3, retryAttempt)));
            responseZone = await policyResult.ExecuteAsync(async () => await Client.GetAsync($"{App.ServerUrl}Cliente/listneedZona?IdUsuario={this.App.UserID}"));


            var zones = Enumerable.Empty<Zone>().ToArray();

            if (responseZone.IsSuccessStatusCode)
            {
                zones = Zone.FromJson(await responseZone.Content.ReadAsStringAsync());
                await DbConnection.CreateTableAsync<Zone>();
                await DbConnection.DeleteAllAsync<Zone>();
                await DbConnection.InsertAllAsync(zones);
               
                //Guardar fecha de actualización
                await InsertOrUpdateUpdateDataAsync(new UpdateData { TableName = "Zone", LastUpdateDate = DateTime.Now }).ConfigureAwait(false);

            }
            else
            {
                ManageResponseCode(responseZone.StatusCode);
            }

            return responseZone.IsSuccessStatusCode;

        }

        /// <summary>
        /// Este método guarda los datos de la tabla Cliente-Usuario en la tabla usuarioclientes de la base de datos, se usa para cargar todos los datos de un cliente
        /// al PDA. Devuelve true dependiendo del estado de la consulta.
        /// </summary>
        /// <returns></returns>
        public async Task<bool> GetAllClientsDataAsync()
        {
            //Devolver error en caso de no estar el servidor seleccionado.
            CheckServerUrl();

            //Devolver error en caso de no tener conexión a internet
            if (!CheckInternetConnection())
            {
                throw new Exception("No hay conexión a internet");
            }

            //Añadir autentificación BEARER con token de login
            Client.DefaultRequestHeaders.Authorization = new AuthenticationHeaderValue("Bearer", this.App.Token);
            HttpResponseMessage responseUserClient = null;

            var policyResult = Polly.Policy
                .Handle<HttpRequestException>()
                .WaitAndRetryAsync(3, retryAttempt => TimeSpan.FromSeconds(Math.Pow(3, retryAttempt)));
            responseUserClient = await policyResult.ExecuteAsync(async () => await Client.GetAsync($"{App.ServerUrl}cliente/listneed?IdUsuario={this.App.UserID}"));


            var userClients = Enumerable.Empty<UserClient>().ToArray();

            if (responseUserClient.IsSuccessStatusCode)
            {
                userClients = UserClient.FromJson(await responseUserClient.Content.ReadAsStringAsync());
                await DbConnection.CreateTableAsync<UserClient>();
                await DbConnection.DeleteAllAsync<UserClient>();
                await DbConnection.InsertAllAsync(userClients);
                //Guardar fecha de actualización
                await InsertOrUpdateUpdateDataAsync(new UpdateData { TableName = "UserClient", LastUpdateDate = DateTime.Now }).ConfigureAwait(false);
            }
            else
            {
                ManageResponseCode(responseUserClient.StatusCode);
            }
            return responseUserClient.IsSuccessStatusCode;

        }

        /// <summary>
        /// Este método guarda los datos de la tabla UtEquipment en la tabla tareaequipo de la base de datos, se usa para cargar todos los datos de un cliente
        /// al PDA. Devuelve true dependiendo del estado de la consulta.
        /// </summary>
        /// <returns></returns>
        public async Task<bool> GetAllUTEquipmentsDataAsync()
        {
            //Devolver error en caso de no estar el servidor seleccionado.
            CheckServerUrl();

            //Devolver error en caso de no tener conexión a internet
            if (!CheckInternetConnection())
            {
                throw new Exception("No hay conexión a internet");
            }

            try
            {
                //Añadir autentificación BEARER con token de login
                Client.DefaultRequestHeaders.Authorization = new AuthenticationHeaderValue("Bearer", this.App.Token);
                HttpResponseMessage responseUTE = null;


                var policyResult = Polly.Policy
                    .Handle<HttpRequestException>()
                    .WaitAndRetryAsync(3, retryAttempt => TimeSpan.FromSeconds(Math.Pow(3, retryAttempt)));
                responseUTE = await policyResult.ExecuteAsync(async () => await Client.GetAsync($"{App.ServerUrl}tareaequipo/listneed?IdUsuario={this.App.UserID}"));


                var uTEquipments = Enumerable.Empty<UserTaskEquipment>().ToArray();

                if (responseUTE.IsSuccessStatusCode)
                {
                    uTEquipments = UserTaskEquipment.FromJson(await responseUTE.Content.ReadAsStringAsync());
                    await DbConnection.CreateTableAsync<UserTaskEquipment>();
                    await DbConnection.DeleteAllAsync<UserTaskEquipment>();
                    await DbConnection.InsertAllAsync(uTEquipments);

                    //Guardar fecha de actualización
                    await InsertOrUpdateUpdateDataAsync(new UpdateData { TableName = "UserTaskEquipment", LastUpdateDate = DateTime.Now }).ConfigureAwait(false);

                }
                else
                {
                    ManageResponseCode(responseUTE.StatusCode);
                }

                return responseUTE.IsSuccessStatusCode;

            }
            catch (Exception)
            {
                return false;
            }
            
        }

        /// <summary>
        /// Este método guarda los datos de la tabla UtComponent en la tabla tareacomponent de la base de datos, se usa para cargar todos los datos de un cliente
        /// al PDA. Devuelve true dependiendo del estado de la consulta.
        /// </summary>
        /// <returns></returns>
        public async Task<bool> GetAllUTComponentsDataAsync()
        {
            //Devolver error en caso de no estar el servidor seleccionado.
            CheckServerUrl();

            //Devolver error en caso de no tener conexión a internet
            if (!CheckInternetConnection())
            {
                throw new Exception("No hay conexión a internet");
            }

            try
            {
                //Añadir autentificación BEARER con token de login
                Client.DefaultRequestHeaders.Authorization = new AuthenticationHeaderValue("Bearer", this.App.Token);
                HttpResponseMessage responseUTC = null;


                var policyResult = Polly.Policy
                    .Handle<HttpRequestException>()
                    .WaitAndRetryAsync(3, retryAttempt => TimeSpan.FromSeconds(Math.Pow(3, retryAttempt)));
                responseUTC = await policyResult.ExecuteAsync(async () => await Client.GetAsync($"{App.ServerUrl}tareacomponent/listneed?IdUsuario={this.App.UserID}"));

                var uTComponents = Enumerable.Empty<UserTaskComponent>().ToArray();

                if (responseUTC.IsSuccessStatusCode)
                {
                    uTComponents = UserTaskComponent.FromJson(await responseUTC.Content.ReadAsStringAsync());
                    await DbConnection.CreateTableAsync<UserTaskComponent>();
                    await DbConnection.DeleteAllAsync<UserTaskComponent>();
                    await DbConnection.InsertAllAsync(uTComponents);

                    //Guardar fecha de actualización
                    await InsertOrUpdateUpdateDataAsync(new UpdateData { TableName = "UserTaskComponent", LastUpdateDate = DateTime.Now }).ConfigureAwait(false);
                }
                else
                {
                    ManageResponseCode(responseUTC.StatusCode);
                }

                return responseUTC.IsSuccessStatusCode;

            }
            catch (Exception)
            {
                return false;
            }
            
        }

        /// <summary>
        /// Este método guarda los datos de la tabla Cuestionario en la tabla cuestionarios de la base de datos, se usa para cargar todos los datos de un cliente
        /// al PDA. Devuelve true dependiendo del estado de la consulta.
        /// </summary>
        /// <returns></returns>
        public async Task<bool> GetSurveyDataAsync()
        {
            //Devolver error en caso de no estar el servidor seleccionado.
            CheckServerUrl();

            //Devolver error en caso de no tener conexión a internet
            if (!CheckInternetConnection())
            {
                throw new Exception("No hay conexión a internet");
            }

            try
            {
                //Añadir autentificación BEARER con token de login
                Client.DefaultRequestHeaders.Authorization = new AuthenticationHeaderValue("Bearer", this.App.Token);
                HttpResponseMessage responseSurveys = null;


                var policyResult = Polly.Policy
                    .Handle<HttpRequestException>()
                    .WaitAndRetryAsync(3, retryAttempt => TimeSpan.FromSeconds(Math.Pow(3, retryAttempt)));
                responseSurveys = await policyResult.ExecuteAsync(async () => await Client.GetAsync($"{App.ServerUrl}cuestionario/list"));


                var surveys = Enumerable.Empty<Survey>().ToArray();

                if (responseSurveys.IsSuccessStatusCode)
                {
                    surveys = Survey.FromJson(await responseSurveys.Content.ReadAsStringAsync());
                    await DbConnection.CreateTableAsync<Survey>();
                    await DbConnection.DeleteAllAsync<Survey>();
                    await DbConnection.InsertAllAsync(surveys);
                    //Guardar fecha de actualización
                    await InsertOrUpdateUpdateDataAsync(new UpdateData { TableName = "Survey", LastUpdateDate = DateTime.Now }).ConfigureAwait(false);
                }
                else
                {
                    ManageResponseCode(responseSurveys.StatusCode);
                }

                return responseSurveys.IsSuccessStatusCode;

            }
            catch (Exception)
            {
                return false;
            }
           
        }

        /// <summary>
        /// Este método guarda los datos de la tabla Pregunta en la tabla preguntas de la base de datos, se usa para cargar todos los datos de un cliente
        /// al PDA. Devuelve true dependiendo del estado de la consulta.
        /// </summary>
        /// <returns></returns>
        public async Task<bool> GetQuestionDataAsync()
        {
            //Devolver error en caso de no estar el servidor seleccionado.
            CheckServerUrl();

            //Devolver error en caso de no tener conexión a internet
            if (!CheckInternetConnection())
            {
                throw new Exception("No hay conexión a internet");
            }

            try
            {
                //Añadir autentificación BEARER con token de login
                Client.DefaultRequestHeaders.Authorization = new AuthenticationHeaderValue("Bearer", this.App.Token);
                HttpResponseMessage responseQuestions = null;


                var policyResult = Polly.Policy
                    .Handle<HttpRequestException>()
                    .WaitAndRetryAsync(3, retryAttempt => TimeSpan.FromSeconds(Math.Pow(3, retryAttempt)));
                responseQuestions = await policyResult.ExecuteAsync(async () => await Client.GetAsync($"{App.ServerUrl}cuestionarioPreguntas/list"));


                var questions = Enumerable.Empty<Question>().ToArray();

                if (responseQuestions.IsSuccessStatusCode)
                {
                    questions = Question.FromJson(await responseQuestions.Content.ReadAsStringAsync());
                    DbConnection.CreateTableAsync<Question>().Wait();
                    DbConnection.DeleteAllAsync<Question>().Wait();
                    DbConnection.InsertAllAsync(questions).Wait();
                    //Guardar fecha de actualización
                    await InsertOrUpdateUpdateDataAsync(new UpdateData { TableName = "Question", LastUpdateDate = DateTime.Now }).ConfigureAwait(false);
                }
                else
                {
                    ManageResponseCode(responseQuestions.StatusCode);
                }

                return responseQuestions.IsSuccessStatusCode;

            }
            catch (Exception)
            {
                return false;
            }
           

        }

        /// <summary>
        /// Este método guarda los datos de la tabla Respuesta en la tabla respuestas de la base de datos, se usa para cargar todos los datos de un cliente
        /// al PDA. Devuelve true dependiendo del estado de la consulta.
        /// </summary>
        /// <returns></returns>
        public async Task<bool> GetAnswerOptionDataAsync()
        {
            //Devolver error en caso de no estar el servidor seleccionado.
            CheckServerUrl();

            //Devolver error en caso de no tener conexión a internet
            if (!CheckInternetConnection())
            {
                throw new Exception("No hay conexión a internet");
            }

            try
            {
                //Añadir autentificación BEARER con token de login
                Client.DefaultRequestHeaders.Authorization = new AuthenticationHeaderValue("Bearer", this.App.Token);
                HttpResponseMessage responseAnswerOptions = null;


                var policyResult = Polly.Policy
                    .Handle<HttpRequestException>()
                    .WaitAndRetryAsync(3, retryAttempt => TimeSpan.FromSeconds(Math.Pow(3, retryAttempt)));
                responseAnswerOptions = await policyResult.ExecuteAsync(async () => await Client.GetAsync($"{App.ServerUrl}cuestionarioPreguntasTest/list"));


                var answerOptions = Enumerable.Empty<AnswerOption>().ToArray();

                if (responseAnswerOptions.IsSuccessStatusCode)
                {
                    answerOptions = AnswerOption.FromJson(await responseAnswerOptions.Content.ReadAsStringAsync());
                    DbConnection.CreateTableAsync<AnswerOption>().Wait();
                    DbConnection.DeleteAllAsync<AnswerOption>().Wait();
                    DbConnection.InsertAllAsync(answerOptions).Wait();
                    //Guardar fecha de actualización
                    await InsertOrUpdateUpdateDataAsync(new UpdateData { TableName = "AnswerOption", LastUpdateDate = DateTime.Now }).ConfigureAwait(false);
                }
                else
                {
                    ManageResponseCode(responseAnswerOptions.StatusCode);
                }

                return responseAnswerOptions.IsSuccessStatusCode;

            }
            catch (Exception)
            {
                return false;
            }
            
        }

        /// <summary>
        /// Este método guarda los datos de la tabla Marca en la tabla marcas de la base de datos, se usa para cargar todos los datos de un cliente
        /// al PDA. Devuelve true dependiendo del estado de la consulta.
        /// </summary>
        /// <returns></returns>
        public async Task<bool> GetBrandDataAsync()
        {
            //Devolver error en caso de no estar el servidor seleccionado.
            CheckServerUrl();

            //Devolver error en caso de no tener conexión a internet
            if (!CheckInternetConnection())
            {
                throw new Exception("No hay conexión a internet");
            }

            try
            {
                //Añadir autentificación BEARER con token de login
                Client.DefaultRequestHeaders.Authorization = new AuthenticationHeaderValue("Bearer", this.App.Token);
                HttpResponseMessage responseBrands = null;


                var policyResult = Polly.Policy
                    .Handle<HttpRequestException>()
                    .WaitAndRetryAsync(3, retryAttempt => TimeSpan.FromSeconds(Math.Pow(3, retryAttempt)));
                responseBrands = await policyResult.ExecuteAsync(async () => await Client.GetAsync($"{App.ServerUrl}marca/list"));


                var brands = Enumerable.Empty<Brand>().ToArray();

                if (responseBrands.IsSuccessStatusCode)
                {
                    brands = Brand.FromJson(await responseBrands.Content.ReadAsStringAsync());
                    DbConnection.CreateTableAsync<Brand>().Wait();
                    DbConnection.DeleteAllAsync<Brand>().Wait();
                    DbConnection.InsertAllAsync(brands).Wait();
                    //Guardar fecha de actualización
                    await InsertOrUpdateUpdateDataAsync(new UpdateData { TableName = "Brand", LastUpdateDate = DateTime.Now }).ConfigureAwait(false);

                }
                else
                {
                    ManageResponseCode(responseBrands.StatusCode);
                }

                return responseBrands.IsSuccessStatusCode;

            }
            catch (Exception)
            {
                return false;
            }
            

        }

        /// <summary>
        /// Este método guarda los datos de la tabla Modelo en la tabla modelos de la base de datos, se usa para cargar todos los datos de un cliente
        /// al PDA. Devuelve true dependiendo del estado de la consulta.
        /// </summary>
        /// <returns></returns>
        public async Task<bool> GetModelDataAsync()
        {
            //Devolver error en caso de no estar el servidor seleccionado.
            CheckServerUrl();

            //Devolver error en caso de no tener conexión a internet
            if (!CheckInternetConnection())
            {
                throw new Exception("No hay conexión a internet");
            }

            try
            {
                //Añadir autentificación BEARER con token de login
                Client.DefaultRequestHeaders.Authorization = new AuthenticationHeaderValue("Bearer", this.App.Token);
                HttpResponseMessage responseModels = null;


                var policyResult = Polly.Policy
                    .Handle<HttpRequestException>()
                    .WaitAndRetryAsync(3, retryAttempt => TimeSpan.FromSeconds(Math.Pow(3, retryAttempt)));
                responseModels = await policyResult.ExecuteAsync(async () => await Client.GetAsync($"{App.ServerUrl}modelo/list"));


                var models = Enumerable.Empty<Model>().ToArray();

                if (responseModels.IsSuccessStatusCode)
                {
                    models = Model.FromJson(await responseModels.Content.ReadAsStringAsync());
                    DbConnection.CreateTableAsync<Model>().Wait();
                    DbConnection.DeleteAllAsync<Model>().Wait();
                    DbConnection.InsertAllAsync(models).Wait();
                    //Guardar fecha de actualización
                    await InsertOrUpdateUpdateDataAsync(new UpdateData { TableName = "Model", LastUpdateDate = DateTime.Now }).ConfigureAwait(false);
                }
                else
                {
                    ManageResponseCode(responseModels.StatusCode);
                }

                return responseModels.IsSuccessStatusCode;

            }
            catch (Exception)
            {
                return false;
            }

        }

        /// <summary>
        /// Este método guarda los datos de la tabla FamiliaTipoEquipo en la tabla familiatipoequipos de la base de datos, se usa para cargar todos los datos de un cliente
        /// al PDA. Devuelve true dependiendo del estado de la consulta.
        /// </summary>
        /// <returns></returns>
        public async Task<bool> GetEquipmentFamilyDataAsync()
        {
            //Devolver error en caso de no estar el servidor seleccionado.
            CheckServerUrl();

            //Devolver error en caso de no tener conexión a internet
            if (!CheckInternetConnection())
            {
                throw new Exception("No hay conexión a internet");
            }

            try
            {
                //Añadir autentificación BEARER con token de login
                Client.DefaultRequestHeaders.Authorization = new AuthenticationHeaderValue("Bearer", this.App.Token);
                HttpResponseMessage responseEquipmentFamily = null;

      
                var policyResult = Polly.Policy
                    .Handle<HttpRequestException>()
                    .WaitAndRetryAsync(3, retryAttempt => TimeSpan.FromSeconds(Math.Pow(3, retryAttempt)));
                responseEquipmentFamily = await policyResult.ExecuteAsync(async () => await Client.GetAsync($"{App.ServerUrl}familiatipoequipo/list"));


                var equipmentFamily = Enumerable.Empty<EquipmentFamily>().ToArray();

                if (responseEquipmentFamily.IsSuccessStatusCode)
                {
                    equipmentFamily = EquipmentFamily.FromJson(await responseEquipmentFamily.Content.ReadAsStringAsync());
                    DbConnection.CreateTableAsync<EquipmentFamily>().Wait();
                    DbConnection.DeleteAllAsync<EquipmentFamily>().Wait();
                    DbConnection.InsertAllAsync(equipmentFamily).Wait();
                    //Guardar fecha de actualización
                    await InsertOrUpdateUpdateDataAsync(new UpdateData { TableName = "EquipmentFamily", LastUpdateDate = DateTime.Now }).ConfigureAwait(false);
                }
                else
                {
                    ManageResponseCode(responseEquipmentFamily.StatusCode);
                }

                return responseEquipmentFamily.IsSuccessStatusCode;

            }
            catch (Exception)
            {
                return false;
            }
          

        }

        /// <summary>
        /// Este método guarda los datos de la tabla TipoEquipo en la tabla tipoequipos de la base de datos, se usa para cargar todos los datos de un cliente
        /// al PDA. Devuelve true dependiendo del estado de la consulta.
        /// </summary>
        /// <returns></returns>
        public async Task<bool> GetEquipmentTypeDataAsync()
        {
            //Devolver error en caso de no estar el servidor seleccionado.
            CheckServerUrl();

            //Devolver error en caso de no tener conexión a internet
            if (!CheckInternetConnection())
            {
                throw new Exception("No hay conexión a internet");
            }

            try
            {
                //Añadir autentificación BEARER con token de login
                Client.DefaultRequestHeaders.Authorization = new AuthenticationHeaderValue("Bearer", this.App.Token);
                HttpResponseMessage responseEquipmentType = null;


                var policyResult = Polly.Policy
                    .Handle<HttpRequestException>()
                    .WaitAndRetryAsync(3, retryAttempt => TimeSpan.FromSeconds(Math.Pow(3, retryAttempt)));
                responseEquipmentType = await policyResult.ExecuteAsync(async () => await Client.GetAsync($"{App.ServerUrl}tipoequipo/list"));


                var equipmentType = Enumerable.Empty<EquipmentType>().ToArray();

                if (responseEquipmentType.IsSuccessStatusCode)
                {
                    equipmentType = EquipmentType.FromJson(await responseEquipmentType.Content.ReadAsStringAsync());
                    DbConnection.CreateTableAsync<EquipmentType>().Wait();
                    DbConnection.DeleteAllAsync<EquipmentType>().Wait();
                    DbConnection.InsertAllAsync(equipmentType).Wait();
                    //Guardar fecha de actualización
                    await InsertOrUpdateUpdateDataAsync(new UpdateData { TableName = "EquipmentType", LastUpdateDate = DateTime.Now }).ConfigureAwait(false);
                }
                else
                {
                    ManageResponseCode(responseEquipmentType.StatusCode);
                }

                return responseEquipmentType.IsSuccessStatusCode;

            }
            catch (Exception)
            {
                return false;
            }
            

        }

        /// <summary>
        /// Este método guarda los datos de la tabla Equipo en la tabla equipos de la base de datos, se usa para cargar todos los datos de un cliente
        /// al PDA. Devuelve true dependiendo del estado de la consulta.
        /// </summary>
        /// <returns></returns>
        public async Task<bool> GetEquipmentDataAsync()
        {
            //Devolver error en caso de no estar el servidor seleccionado.
            CheckServerUrl();

            //Devolver error en caso de no tener conexión a internet
            if (!CheckInternetConnection())
            {
                throw new Exception("No hay conexión a internet");
            }

            try
            {
                //Añadir autentificación BEARER con token de login
                Client.DefaultRequestHeaders.Authorization = new AuthenticationHeaderValue("Bearer", this.App.Token);
                HttpResponseMessage responseEquipments = null;


                var policyResult = Polly.Policy
                    .Handle<HttpRequestException>()
                    .WaitAndRetryAsync(3, retryAttempt => TimeSpan.FromSeconds(Math.Pow(3, retryAttempt)));
                responseEquipments = await policyResult.ExecuteAsync(async () => await Client.GetAsync($"{App.ServerUrl}Equipo/list?IdUsuario={this.App.UserID}"));


                var equipment = Enumerable.Empty<Equipment>().ToArray();

                if (responseEquipments.IsSuccessStatusCode)
                {
                    equipment = Equipment.FromJson(await responseEquipments.Content.ReadAsStringAsync());
                    await DbConnection.CreateTableAsync<Equipment>().ConfigureAwait(false);
                    await DbConnection.DeleteAllAsync<Equipment>().ConfigureAwait(false);
                    await DbConnection.InsertAllAsync(equipment).ConfigureAwait(false);

                    //Guardar fecha de actualización
                    await InsertOrUpdateUpdateDataAsync(new UpdateData { TableName = "Equipment", LastUpdateDate = DateTime.Now }).ConfigureAwait(false);

                }
                else
                {
                    ManageResponseCode(responseEquipments.StatusCode);
                }

                return responseEquipments.IsSuccessStatusCode;

            }
            catch (Exception)
            {
                return false;
            }
            

        }

        /// <summary>
        /// Método para guardar en el servidor
        /// </summary>
        /// <param name="urlAPI"></param>
        /// <param name="data"></param>
        /// <returns></returns>
        protected async Task<bool> SavePendingAPIQuery(string urlAPI, string data)
        {
            //Todos los api necesitan el servidor, devolver error en caso de no estar el servidor seleccionado.
            CheckServerUrl();

            //Todos los api necesitan internet, devolver error en caso de no tener conexión a internet
            if (!CheckInternetConnection())
            {
                throw new Exception("No hay conexión a internet");
            }

            //Añadir autentificación BEARER con token de login
            Client.DefaultRequestHeaders.Authorization = new AuthenticationHeaderValue("Bearer", this.App.Token);

            var policyResult = Polly.Policy
                .Handle<HttpRequestException>()
                .WaitAndRetryAsync(3, retryAttempt => TimeSpan.FromSeconds(Math.Pow(3, retryAttempt)));
            HttpResponseMessage response = await policyResult.ExecuteAsync(async () => await Client.PostAsync(urlAPI, new StringContent(data, Encoding.UTF8, "application/json")));

            if (!response.IsSuccessStatusCode)
            {
                ManageResponseCode(response.StatusCode);
            }

            return response.IsSuccessStatusCode;

        }

        /// <summary>
        /// Este método envía uno por uno los datos de la base de datos que todavía no se han enviado al servidor.
        /// Devuelve TRUE si todas las peticiones han ido bien.
        /// </summary>
        /// <param name="allPendingAPIQueries"></param>
        /// <returns></returns>
        public async Task<bool> SaveAllPendingAPIQueryAsync(PendingAPIQuery[] allPendingAPIQueries)
        {
            bool returnValue = true;

            foreach (PendingAPIQuery pendingAPIQuery in allPendingAPIQueries)
            {
                try
                {
                    if (await SavePendingAPIQuery(pendingAPIQuery.UrlAPI, pendingAPIQuery.Params))
                    {
                        //Una vez enviada, se borra de la base de datos
                        await DbConnection.DeleteAsync<PendingAPIQuery>(pendingAPIQuery.Id);
                    }
                    else
                    {
                        returnValue = false;
                    }
                }
                catch (Exception)
                {
                    returnValue = false;
                }
            }

            return returnValue;
        }

        #endregion

        #region Check in diferentes casos

        /// <summary>
        /// Este método procesa el código de respuesta de los HTTP de tal forma que si la respuesta es el error de NO AUTORIZADO vacía las tablas (salvo las peticiones pendientes) y envía un mensaje que nos llevaría a la pantalla de LOGIN.
        /// Si el error es INTERNAL DE SERVER nos dará el error de que el servidor no ha podido procesar nuestra petición.
        /// </summary>
        /// <param name="statusCode"></param>
        protected void ManageResponseCode(HttpStatusCode statusCode)
        {
            if (statusCode == HttpStatusCode.Unauthorized)
            {
                //Vaciar todas las tablas salvo las peticiones pendientes, que se envían al volver a iniciar sesión
                Task.Run(async () => await DeleteAllTables(false));

                //Devolver al usuario a la pantalla de LOGIN
                MessagingCenter.Send<object>(this, App.EVENT_LAUNCH_LOGIN_PAGE);
            }
            else if (statusCode == HttpStatusCode.InternalServerError)
            {
                //Petición rechazada por el servidor. Error 500
                //Devolver error al controlador para que ponga el mensaje en EERROR de la pantalla.
                throw new ErpCustomException("Petición rechazada por el servidor, revise que los datos sean correctos y vuelva a intentarlo.", true);
            }
        }
        
        /// <summary>
        /// Este método procesa el código de respuesta de los HTTP de tal forma que si la respuesta es el error de NO AUTORIZADO vacía las tablas (salvo las peticiones pendientes), guarda la petición como pendiente y envía un mensaje que nos llevaría a la pantalla de LOGIN.
        /// Si el error es INTERNAL DE SERVER nos dará el error de que el servidor no ha podido procesar nuestra petición.
        /// En cualquier otro caso de error crea la petición en la base de datos para poder posteriormente enviarla y devuelve el error al llamador.
        /// </summary>
        /// <param name="statusCode"></param>
        /// <param name="urlAPI"></param>
        /// <param name="parameters"></param>
        protected async Task ManageResponseCode(HttpStatusCode statusCode, string urlAPI, string parameters)
        {
            if (statusCode == HttpStatusCode.Unauthorized)
            {
                //Vaciar todas las tablas salvo las peticiones pendientes, que se envían al volver a iniciar sesión
                await DeleteAllTables(false);
                //Guardar la petición en base de datos para enviarla tras volver a iniciar sesión
                await CreatePendingAPIQuery(urlAPI, parameters);

                //Devolver al usuario a la pantalla de LOGIN
                MessagingCenter.Send<object>(this, App.EVENT_LAUNCH_LOGIN_PAGE);
            }
            else if (statusCode == HttpStatusCode.InternalServerError)
            {
                //Petición rechazada por el servidor. Error 500
                //Devolver error al controlador para que ponga el mensaje en EERROR de la pantalla.
                throw new ErpCustomException("Petición rechazada por el servidor, revise que los datos sean correctos y vuelva a intentarlo.", true);
            }
            else
            {
                //Guardar la petición en base de datos para posteriormente enviarla
                await CreatePendingAPIQuery(urlAPI, parameters);
                throw new ErpCustomException($"No se ha podido enviar al servidor, pero se ha añadido a la lista de peticiones pendientes. Código {statusCode}", false);
            }
        }

        /// <summary>
        /// Método que comprueba que el servidor ya está configurado en la aplicación, si no es así lanza una excepción.
        /// </summary>
        /// <returns></returns>
        protected bool CheckServerUrl()
        {
            if (App.ServerUrl == "")
            {
                //No permitir ningún tipo de peticiones hasta que no se introduzca el código de empresa. Error en iniciar la aplicación
                MessagingCenter.Send<object>(this, App.EVENT_LAUNCH_WELCOME_PAGE);
                throw new Exception("App no activada.");
            }
            return true;
        }

        /// <summary>
        /// Método que guarda una petición que no se ha podido enviar al servidor, por lo tanto es una inserción en la tabla `pendingquery`.
        /// Posteriormente las peticiones almacenadas se enviarán al servidor una por una.
        /// Una vez guardada se envía un mensaje de nueva petición pendiente.
        /// </summary>
        /// <param name="urlAPI"></param>
        /// <param name="parameters"></param>
        /// <returns></returns>
        protected async Task CreatePendingAPIQuery(string urlAPI, string parameters)
        {
            PendingAPIQuery pendingQuery = new PendingAPIQuery(urlAPI, parameters);

            await DbConnection.CreateTableAsync<PendingAPIQuery>();

            await DbConnection.InsertAsync(pendingQuery);

            //Avisar de que hay una nueva petición pendiente
            MessagingCenter.Send<object>(this, App.EVENT_NEW_PENDING_API_QUERY);
        }

        /// <summary>
        /// Método para comprobar que tenemos acceso a internet.
        /// </summary>
        /// <returns></returns>
        protected bool CheckInternetConnection()
        {
            return Connectivity.NetworkAccess == Xamarin.Essentials.NetworkAccess.Internet;
        }

        #endregion

        #region Métodos para uso en base de datos

        /// <summary>
        /// Método que BORRA todas las tablas
        /// </summary>
        /// <returns></returns>
        public async Task DropAllTables()
        {
            await DropGeneralDataTables();

            await DropFunctionalTables();
        }

        /// <summary>
        /// Método que VACÍA todas las tablas
        /// </summary>
        /// <returns></returns>
        public async Task DeleteAllTables(bool deletePendingAPIQueries = true)
        {
            await DeleteAllGeneralDataTables(deletePendingAPIQueries);

            await DeleteAllFunctionalTables();
        }

        /// <summary>
        /// Método que crea todas las tablas de datos y funcionales
        /// </summary>
        /// <returns></returns>
        public async Task CreateAllTables()
        {
            await CreateGeneralDataTables();

            await CreateFunctionalTables();
        }

        /// <summary>
        /// Método que borra y crea de nuevo todas las tablas de datos y funcionales
        /// </summary>
        /// <returns></returns>
        public async Task ResetAllTables()
        {
            await DropGeneralDataTables();
            await CreateGeneralDataTables();
            await DropFunctionalTables();
            await CreateFunctionalTables();
        }

        /// <summary>
        /// Método que crea las tablas de datos que son: 
        /// pendingquery, updatedata, survey, brand, model, equipment, equipment, equipmentfamily, equipmenttype, question, answeroption, zone
        /// </summary>
        /// <returns></returns>
        protected async Task CreateGeneralDataTables()
        {
            await DbConnection.CreateTableAsync<PendingAPIQuery>();
            await DbConnection.CreateTableAsync<UpdateData>();

            await DbConnection.CreateTableAsync<Survey>();
            await DbConnection.CreateTableAsync<Brand>();
            await DbConnection.CreateTableAsync<Model>();
            await DbConnection.CreateTableAsync<Equipment>();
            await DbConnection.CreateTableAsync<Equipment>();
            await DbConnection.CreateTableAsync<EquipmentFamily>();
            await DbConnection.CreateTableAsync<EquipmentType>();
            await DbConnection.CreateTableAsync<Question>();
            await DbConnection.CreateTableAsync<AnswerOption>();
            await DbConnection.CreateTableAsync<Equipment>();
            await DbConnection.CreateTableAsync<Zone>();

        }

        /// <summary>
        /// Método que BORRA todos los datos de las tablas de datos que son: 
        /// pendingquery, updatedata, survey, brand, model, equipment, equipment, equipmentfamily, equipmenttype, question, answeroption, zone
        /// </summary>
        /// <returns></returns>
        protected async Task DeleteAllGeneralDataTables(bool deletePendingAPIQueries)
        {
            if (deletePendingAPIQueries)
                await DbConnection.DeleteAllAsync<PendingAPIQuery>();
            await DbConnection.DeleteAllAsync<UpdateData>();

            await DbConnection.DeleteAllAsync<Survey>();
            await DbConnection.DeleteAllAsync<Brand>();
            await DbConnection.DeleteAllAsync<Model>();
            await DbConnection.DeleteAllAsync<Equipment>();
            await DbConnection.DeleteAllAsync<Equipment>();
            await DbConnection.DeleteAllAsync<EquipmentFamily>();
            await DbConnection.DeleteAllAsync<EquipmentType>();
            await DbConnection.DeleteAllAsync<Question>();
            await DbConnection.DeleteAllAsync<AnswerOption>();
            await DbConnection.DeleteAllAsync<Equipment>();
            await DbConnection.DeleteAllAsync<Zone>();
        }

        /// <summary>
        /// Método que BORRA todos los datos de las tablas datos funcionales que son: 
        /// usuarioclientes, tarea, tareaequipo, tareacomponent, respuesta, tareatiempo, horastrabajadas, incidencia
        /// </summary>
        /// <returns></returns>
        protected async Task DeleteAllFunctionalTables()
        {
            await DbConnection.DeleteAllAsync<UserClient>();
            await DbConnection.DeleteAllAsync<UserTask>();
            await DbConnection.DeleteAllAsync<UserTaskEquipment>();
            await DbConnection.DeleteAllAsync<UserTaskComponent>();
            await DbConnection.DeleteAllAsync<Answer>();
            await DbConnection.DeleteAllAsync<UserTaskHours>();
            await DbConnection.DeleteAllAsync<WorkingHours>();
            await DbConnection.DeleteAllAsync<Incidence>();
        }

        /// <summary>
        /// Método que BORRA todas las tablas de datos que son: 
        /// pendingquery, updatedata, survey, brand, model, equipment, equipment, equipmentfamily, equipmenttype, question, answeroption, zone
        /// </summary>
        /// <returns></returns>
        protected async Task DropGeneralDataTables()
        {
            await DbConnection.DropTableAsync<PendingAPIQuery>();
            await DbConnection.DropTableAsync<UpdateData>();

            await DbConnection.DropTableAsync<Survey>();
            await DbConnection.DropTableAsync<Brand>();
            await DbConnection.DropTableAsync<Model>();
            await DbConnection.DropTableAsync<Equipment>();
            await DbConnection.DropTableAsync<Equipment>();
            await DbConnection.DropTableAsync<EquipmentFamily>();
            await DbConnection.DropTableAsync<EquipmentType>();
            await DbConnection.DropTableAsync<Question>();
            await DbConnection.DropTableAsync<AnswerOption>();
            await DbConnection.DropTableAsync<Equipment>();
            await DbConnection.DropTableAsync<Zone>();
        }

        /// <summary>
        /// Método que BORRA todas las tablas de datos funcionales que son: 
        /// usuarioclientes, tarea, tareaequipo, tareacomponent, respuesta, tareatiempo, horastrabajadas, incidencia
        /// </summary>
        /// <returns></returns>
        protected async Task DropFunctionalTables()
        {
            await DbConnection.DropTableAsync<UserClient>();
            await DbConnection.DropTableAsync<UserTask>();
            await DbConnection.DropTableAsync<UserTaskEquipment>();
            await DbConnection.DropTableAsync<UserTaskComponent>();
            await DbConnection.DropTableAsync<Answer>();
            await DbConnection.DropTableAsync<UserTaskHours>();
            await DbConnection.DropTableAsync<WorkingHours>();
            await DbConnection.DropTableAsync<Incidence>();
        }

        /// <summary>
        /// Método que crea las tablas funcionales que son: 
        /// usuarioclientes, tarea, tareaequipo, tareacomponent, respuesta, tareatiempo, horastrabajadas, incidencia
        /// </summary>
        /// <returns></returns>
        protected async Task CreateFunctionalTables()
        {
            await DbConnection.CreateTableAsync<UserClient>();
            await DbConnection.CreateTableAsync<UserTask>();
            await DbConnection.CreateTableAsync<UserTaskEquipment>();
            await DbConnection.CreateTableAsync<UserTaskComponent>();
            await DbConnection.CreateTableAsync<Answer>();
            await DbConnection.CreateTableAsync<UserTaskHours>();
            await DbConnection.CreateTableAsync<WorkingHours>();
            await DbConnection.CreateTableAsync<Incidence>();
        }

        /// <summary>
        /// Inserta o actualiza en la tabla UpdateData para que se puede guardar la fecha de la última carga 
        /// </summary>
        /// <param name="updateData"></param>
        /// <returns></returns>
        protected async Task InsertOrUpdateUpdateDataAsync(UpdateData updateData)
        {
            //Creamos la tabla si no existe
            DbConnection.CreateTableAsync<UpdateData>().Wait();

            //Comprobamos si el registro UPDATEDATA ya existe en base de datos
            var registerUpdateData = DbConnection.Table<UpdateData>().Where(ud => ud.TableName.Equals(updateData.TableName)).FirstOrDefaultAsync().Result;

            if (Equals(registerUpdateData, null))
            {
                //Si no existe insertamos el registro
                await DbConnection.InsertAsync(updateData);
            }
            else
            {
                //Si existe actualizamos la fecha de actualización
                updateData.Id = registerUpdateData.Id;
                await DbConnection.UpdateAsync(updateData);
            }

        }

        #endregion
    }

}
