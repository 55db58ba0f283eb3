/*
 * Stores and reads the rows that link an employee to an attendance device under an enrollment
 * number, using the ERPEntities database context. Each method opens and disposes its own context,
 * so calls share no state and need no order. Every method returns a Result wrapper instead of
 * throwing: IsSuccess becomes true only after the database work finishes, and any exception is
 * reported through Message and Exception. The read methods return only rows whose IsActive flag is
 * true, copied into EmployeeDeviceMapModel objects.
 */
using ERP.Common;
using ERP.Dal.Interface;
using ERP.Model;
using System;
using System.Collections.Generic;
using System.Linq;

namespace ERP.Dal.Implemention
{
    /// <summary>
    /// this class is used to manage the employee attendance devices
    /// </summary>
    public class EmployeeDeviceMapService : IEmployeeDeviceMapService
    {
        /// <summary>
        ///   this method is used to add new employee map attendance device to syncronize enrollmnet
        /// </summary>
        /// <param name="p_EmployeeDeviceMap">object of model, which have employee details and device details</param>
        /// <returns>this will return Boolean value</returns>
        public Result<Boolean> InsertEmployeeDeviceAttendance(EmployeeDeviceMapModel p_EmployeeDeviceMap)
        {
            Result<Boolean> objResult = new Result<Boolean>();

            try
            {
                // Starts as failure, so a caller sees success only once SaveChanges below has
                // returned.
                objResult.IsSuccess = false;

                using (ERPEntities objERPEntities = new ERPEntities())
                {

                    EmployeeDeviceMap objEmployeeMapDevice = new EmployeeDeviceMap();
                    // Uses the server's local clock, not UTC.
                    objEmployeeMapDevice.CreatedDate = DateTime.Now;
                    // The key is generated here rather than by the database. Nothing checks for an
                    // existing row with the same employee and device, so calling this twice adds
                    // two rows.
                    objEmployeeMapDevice.EmployeeDeviceID = Guid.NewGuid();
                    objEmployeeMapDevice.EmployeeId = p_EmployeeDeviceMap.EmployeeId;
                    objEmployeeMapDevice.DeviceId = p_EmployeeDeviceMap.DeviceId;
                    objEmployeeMapDevice.EnrollNo = p_EmployeeDeviceMap.EnrollmentNo;
                    // New rows are active, so the read methods in this class return them straight
                    // away.
                    objEmployeeMapDevice.IsActive = true;

                    objERPEntities.EmployeeDeviceMaps.Add(objEmployeeMapDevice);
                    // If the insert fails, this throws and the success flag below is never set.
                    objERPEntities.SaveChanges();
                    objResult.IsSuccess = true;

                }
            }
            catch (Exception ex)
            {
                // Callers must check IsSuccess; on failure Data is never set and the exception is
                // returned, not rethrown.
                objResult.IsSuccess = false;
                objResult.Message = GlobalMsg.ExceptionErrMsg;
                objResult.Exception = ex;

            }
            return objResult;

        }

        /// <summary>
        /// this method is to get all device attendaces from database
        /// </summary>
        /// <param name="p_DeviceId">Device Id</param>
        /// <returns>its returns all employee device attendance</returns>
        public Result<List<EmployeeDeviceMapModel>> GetAllEmployeeDeviceAttendanceByDeviceId(Guid p_DeviceId)
        {
            Result<List<EmployeeDeviceMapModel>> objResult = new Result<List<EmployeeDeviceMapModel>>();
            try
            {
                objResult.IsSuccess = false;


                using (ERPEntities objERPEntities = new ERPEntities())
                {
                    // The query only builds SQL and does not run until ToList below.
                    var objEmployeeDeviceMaps = (from s in objERPEntities.EmployeeDeviceMaps
                                     where s.IsActive==true && s.DeviceId==p_DeviceId
                                     select new EmployeeDeviceMapModel
                                     {
                                         EmployeeDeviceID = s.EmployeeDeviceID,
                                         EmployeeId = s.EmployeeId,
                                         DeviceId = s.DeviceId,
                                         EnrollmentNo = s.EnrollNo
                                     });

                    // The query must be materialised here, inside the using block, because the
                    // context is disposed when the block ends. If nothing matches, this gives an
                    // empty list rather than a failure.
                    objResult.Data = objEmployeeDeviceMaps.ToList();
                    objResult.IsSuccess = true;

                }

            }
            catch (Exception ex)
            {
                // Same failure contract as the insert: no rethrow, and the exception is carried in
                // the result.
                objResult.IsSuccess = false;
                objResult.Message = GlobalMsg.ExceptionErrMsg;
                objResult.Exception = ex;

            }
            return objResult;

        }


        /// <summary>
        /// this method is to get all device attendaces from database
        /// </summary>
        /// <returns>its returns all employee device attendance</returns>
        public Result<List<EmployeeDeviceMapModel>> GetAllEmployeeDeviceAttendance()
        {
            Result<List<EmployeeDeviceMapModel>> objResult = new Result<List<EmployeeDeviceMapModel>>();
            try
            {
                objResult.IsSuccess = false;

                using (ERPEntities objERPEntities = new ERPEntities())
                {
                    // Same projection as the per-device query but without the device filter, so
                    // active mappings for every device come back together.
                    var objEmployeeDeviceMaps = (from s in objERPEntities.EmployeeDeviceMaps
                                                 where s.IsActive == true
                                                 select new EmployeeDeviceMapModel
                                                 {
                                                     EmployeeDeviceID = s.EmployeeDeviceID,
                                                     EmployeeId = s.EmployeeId,
                                                     DeviceId = s.DeviceId,
                                                     EnrollmentNo = s.EnrollNo
                                                 });

                    // With no active rows, the list is empty and IsSuccess is still true.
                    objResult.Data = objEmployeeDeviceMaps.ToList();
                    objResult.IsSuccess = true;

                }

            }
            catch (Exception ex)
            {
                objResult.IsSuccess = false;
                objResult.Message = GlobalMsg.ExceptionErrMsg;
                objResult.Exception = ex;

            }
            return objResult;


        }

        /// <summary>
        /// this method is used to get employee enrollment by device id
        /// </summary>
        /// <param name="p_DeviceId">device id</param>
        /// <returns>its retrn all employee attendance enrollmnets</returns>
        public Result<List<EmployeeDeviceMapModel>> GetEmployeeEnrolls(Guid p_DeviceId)
        {
            Result<List<EmployeeDeviceMapModel>> objResult = new Result<List<EmployeeDeviceMapModel>>();
            try
            {
                objResult.IsSuccess = false;

                using (ERPEntities objERPEntities = new ERPEntities())
                {
                    // Uses the same filter as GetAllEmployeeDeviceAttendanceByDeviceId but fills
                    // fewer fields in each model.
                    var objEmployeeDeviceMaps = (from s in objERPEntities.EmployeeDeviceMaps
                                                 where s.DeviceId==p_DeviceId && s.IsActive == true
                                                 select new EmployeeDeviceMapModel
                                                 {
                                                    
                                                     // Only EnrollmentNo and EmployeeId are copied.
                                                     // EmployeeDeviceID and DeviceId stay at the model's
                                                     // defaults, so callers that need them must use the
                                                     // fuller query.
                                                     EnrollmentNo = s.EnrollNo,
                                                     EmployeeId = s.EmployeeId

                                                 });

                    // Runs the query while the context is still open. No device match gives an
                    // empty list.
                    objResult.Data = objEmployeeDeviceMaps.ToList();
                    objResult.IsSuccess = true;

                }

            }
            catch (Exception ex)
            {
                objResult.IsSuccess = false;
                objResult.Message = GlobalMsg.ExceptionErrMsg;
                objResult.Exception = ex;

            }
            // Returns the wrapper in every case; Data holds the list only when IsSuccess is true.
            return objResult;



        }
    }
}
