/*
 * Writes audit data. InsertHistory stores one History row per call with the table and operation,
 * the acting user, the time, the address returned by GetIPAddress and an XML snapshot of a given
 * object. SaveIpInformation stores one IpInformation row describing a client device. Each method
 * opens and disposes its own ERPEntities context.
 */
using ERP.Dal.Interface;
using ERP.Model;
using System;

namespace ERP.Dal.Implemention
{
    /// <summary>
    /// History service
    /// </summary>
	public class HistoryService : IHistoryService
    {
        /// <summary>
        /// There is no try/catch, so a serialization or database failure propagates to the caller,
        /// unlike SaveIpInformation, which wraps errors in a Result. A null p_UserId is stored as
        /// null.
        /// </summary>
        public void InsertHistory<T>(string p_TableId, ERP.Common.TableType p_TableType, ERP.Common.OperationType p_OperationType, T p_ToSerialize, Guid? p_UserId)
        {
            using (var dataBase = new ERPEntities())
            {
                History history = new History();
                history.HistoryID = Guid.NewGuid();
                history.TableId = p_TableId;
                // Convert.ToInt32 stores each enum's underlying number, while Description below
                // uses the two member names joined by a space.
                history.TableTypeId = Convert.ToInt32(p_TableType);
                history.OperationTypeId = Convert.ToInt32(p_OperationType);
                history.UserId = p_UserId;
                history.CreatedDate = DateTime.Now;
                history.Description = p_TableType.ToString() + " " + p_OperationType.ToString();
                // The type argument T is passed through, so the helper serializes p_ToSerialize as
                // the type the caller declared.
                history.XmlContent = Common.GlobalHelper.XMLSerializeObject<T>(p_ToSerialize);
                history.IPAddress = Common.GlobalHelper.GetIPAddress();
                dataBase.Histories.Add(history);
                dataBase.SaveChanges();
            }
        }

        /// <summary>
        /// Saves the ip information.
        /// </summary>
        /// <param name="p_IpInformationModel">The p_ ip model.</param>
        /// <returns>return true if data save properly else return false</returns>
        public Result<bool> SaveIpInformation(IpInformationModel p_IpInformationModel)
        {
            Result<bool> result = new Result<bool>();
            try
            {
                using (var db = new ERPEntities())
                {
                    IpInformation ipInformation = new IpInformation();
                    // Both IpAddress and DeviceName must be non-empty, and otherwise nothing is
                    // saved and IsSuccess and Data stay as the new Result set them. BrowserName
                    // and DeviceType are not checked. A null model throws inside the try and comes
                    // back as a failure carrying the exception message.
                    if (!string.IsNullOrEmpty(p_IpInformationModel.IpAddress) && !string.IsNullOrEmpty(p_IpInformationModel.DeviceName))
                    {
                        ipInformation.IpAddress = p_IpInformationModel.IpAddress;
                        ipInformation.DeviceName = p_IpInformationModel.DeviceName;
                        ipInformation.BrowserName = p_IpInformationModel.BrowserName;
                        ipInformation.DeviceType = p_IpInformationModel.DeviceType;
                        ipInformation.Id = Guid.NewGuid();
                        ipInformation.CreatedDate = DateTime.Now;
                        db.IpInformations.Add(ipInformation);
                        db.SaveChanges();
                        result.IsSuccess = true;
                        result.Data = true;
                    }
                }
            }
            catch (Exception ex)
            {
                result.IsSuccess = false;
                result.Message = ex.Message;
                result.Exception = ex;
            }
            return result;
        }
    }
}
