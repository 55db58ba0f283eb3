/*
 * Declares the asynchronous calls view models make for data: company lookup and login, reads and
 * saves of incidences, tasks, task equipment, hours and survey answers, bulk downloads, and
 * maintenance of the local tables. Every bulk download returns only a bool, so no rows come back
 * to the caller from those calls.
 */
using System.Collections.Generic;
using System.Threading.Tasks;
using Erp.Models;

namespace Erp.Services
{
    /// <summary>
    /// What the view models ask of the data service (WebDataService): the web API calls and the
    /// local tables.
    /// </summary>
    public interface IDataService
    {
        Task<Company> GetCompanyAsync(string code);
        Task<LoggedUser> LoginAsync(string userName, string password);
        Task<IEnumerable<Incidence>> GetIncidencesAsync();
        Task<IEnumerable<Answer>> GetAnswersAsync(int idUserTask);
        Task<int> SaveIncidenceAsync(Incidence incidence);
        Task<bool> GetUserTasksAsync();
        Task<IEnumerable<UserTaskComponent>> GetUserTaskComponentsAsync(int idUserTask);
        Task<IEnumerable<UserTaskEquipment>> GetUserTaskEquipmentsAsync(int idUserTask);
        Task<int> SaveUserTaskAsync(UserTask userTask);
        Task<int> CreateUserTaskHoursAsync(UserTaskHours userTaskHours);
        Task<int> CreateWorkingHoursAsync(WorkingHours currentWorkingHours);
        Task<UserTaskEquipment> SaveUTEAsync(UserTaskEquipment userTaskEquipment);
        Task<Answer[]> SaveSurveyAsync(Answer[] answers);
        /// <summary>
        /// Each of these bulk calls hands back just a flag, not the data it fetched.
        /// </summary>
        Task<bool> GetClientZoneDataAsync();
        Task<bool> GetAllClientsDataAsync();
        Task<bool> GetAllUTEquipmentsDataAsync();
        Task<bool> GetAllUTComponentsDataAsync();
        Task<bool> GetSurveyDataAsync();
        Task<bool> GetQuestionDataAsync();
        Task<bool> GetAnswerOptionDataAsync();
        Task<bool> GetBrandDataAsync();
        Task<bool> GetModelDataAsync();
        Task<bool> GetEquipmentFamilyDataAsync();
        Task<bool> GetEquipmentTypeDataAsync();
        Task<bool> GetEquipmentDataAsync();
        /// <summary>
        /// Takes all queued queries in one array rather than one call per query.
        /// </summary>
        Task<bool> SaveAllPendingAPIQueryAsync(PendingAPIQuery[] allPendingAPIQueries);
        Task DropAllTables();
        /// <summary>
        /// C# takes default values from the type the call is made through, so callers using this
        /// interface who omit the flag get true and the pending API queries are deleted too; pass
        /// false to keep them.
        /// </summary>
        Task DeleteAllTables(bool deletePendingAPIQueries = true);
        Task CreateAllTables();
        Task ResetAllTables();
    }
}
