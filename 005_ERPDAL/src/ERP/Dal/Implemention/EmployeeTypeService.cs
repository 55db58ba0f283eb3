/*
 * Reads and maintains employee type rows through a new ERPEntities context per call, mapping
 * EmployeeTypeMaster rows to the EmployeeType model and back. Each method returns a Result wrapper
 * instead of throwing: IsSuccess starts false, turns true only at the end of a successful path,
 * and a caught exception is stored in Exception. Deletion is soft, clearing IsActive, and is
 * refused while active employees still use the type. Saving inserts when the incoming ID is
 * Guid.Empty and otherwise updates, and it rejects a name held by another active type.
 */
using ERP.Common;
using System;
using ERP.Dal.Interface;
using ERP.Model;
using System.Collections.Generic;
using System.Linq;

namespace ERP.Dal.Implemention
{
    public class EmployeeTypeService : IEmployeeTypeService
    {
        /// <summary>
        /// Returns only active types. ToList runs inside the using block so the query executes
        /// before the context is disposed. On failure the raw exception message is returned instead
        /// of GlobalMsg.ExceptionErrMsg, and Data stays null.
        /// </summary>
        public Result<List<EmployeeType>> GetEmployeeTypeList()
        {
            Result<List<Model.EmployeeType>> result = new Result<List<Model.EmployeeType>>();
            try
            {
                result.IsSuccess = false;
                using (ERPEntities erpEntities = new ERPEntities())
                {
                    var q = (from e in erpEntities.EmployeeTypeMasters
                             where e.IsActive == true
                             select new Model.EmployeeType()
                             {
                                 EmployeeTypeID = e.EmployeeTypeID,
                                 EmployeeTypeName = e.EmployeeType,
                                 NoOfLeavePerMonth = e.NoOfLeavePerMonth
                             });
                    result.Data = q.ToList();
                }
                result.IsSuccess = true;
            }
            catch (Exception ex)
            {
                result.IsSuccess = false;
                result.Message = ex.Message;
                result.Exception = ex;
            }
            return result;
        }
        public Result<bool> DeleteEmployeeTypeById(Guid p_EmployeeTypeId, Guid p_UserId)
        {
            Result<bool> result = new Result<bool>();
            try
            {
                result.IsSuccess = false;
                using (ERPEntities erpEntities = new ERPEntities())
                {
                    // Counts active employees still linked to this type. Any count above zero
                    // blocks the delete with ReferenceExistMsg, and inactive employees never block
                    // it.
                    var q = (from e in erpEntities.EmployeeMasters
                             where e.EmployeeTypeId == p_EmployeeTypeId && e.IsActive == true
                             select e).Count();
                    if (q <= 0)
                    {
                        var p = (from e in erpEntities.EmployeeTypeMasters
                                 where e.EmployeeTypeID == p_EmployeeTypeId
                                 select e).FirstOrDefault();
                        // The lookup does not filter on IsActive, so deleting an inactive type
                        // succeeds again and only refreshes ModifiedDate and ModifiedBy.
                        if (p != null)
                        {
                            p.IsActive = false;
                            p.ModifiedDate = DateTime.Now;
                            p.ModifiedBy = p_UserId;
                            erpEntities.SaveChanges();
                            result.IsSuccess = true;
                        }
                        else
                        {
                            result.Message = GlobalMsg.NoRecordFoundMsg;
                        }
                    }
                    else
                    {
                        result.Message = GlobalMsg.ReferenceExistMsg;
                    }
                }
                // Data is true only when the row was deactivated; on the not found, still
                // referenced and exception paths it keeps the default false.
                if (result.IsSuccess)
                {
                    result.Data = true;
                }
            }
            catch (Exception ex)
            {
                result.IsSuccess = false;
                result.Message = GlobalMsg.ExceptionErrMsg;
                result.Exception = ex;
            }
            return result;
        }
        public Result<EmployeeType> GetEmployeeTypeById(Guid p_EmployeeTypeId)
        {
            Result<Model.EmployeeType> result = new Result<Model.EmployeeType>();
            try
            {
                result.IsSuccess = false;
                using (ERPEntities erpEntities = new ERPEntities())
                {
                    // Only the ID is matched, so a deactivated type is still returned.
                    var q = (from e in erpEntities.EmployeeTypeMasters
                             where e.EmployeeTypeID == p_EmployeeTypeId
                             select new Model.EmployeeType()
                             {
                                 EmployeeTypeID = e.EmployeeTypeID,
                                 EmployeeTypeName = e.EmployeeType,
                                 NoOfLeavePerMonth = e.NoOfLeavePerMonth
                             });
                    var l = q.FirstOrDefault();
                    if (l != null)
                    {
                        result.IsSuccess = true;
                        result.Data = l;
                    }
                    else
                    {
                        result.Message = GlobalMsg.NoRecordFoundMsg;
                    }
                }
            }
            catch (Exception ex)
            {
                result.IsSuccess = false;
                result.Message = GlobalMsg.ExceptionErrMsg;
                result.Exception = ex;
            }
            return result;
        }
        public Result<bool> SaveEmployeeType(EmployeeType p_EmployeeType, Guid p_UserId)
        {
            Result<bool> result = new Result<bool>();
            try
            {
                result.IsSuccess = false;
                using (ERPEntities erpEntities = new ERPEntities())
                {
                    // Looks for another active type with the same name, excluding the row being
                    // saved so an edit may keep its own name. Example: saving row A as Permanent
                    // passes when only A holds that name, but fails with AlreadyExistMsg if active
                    // row B is also Permanent. For a new type the ID is Guid.Empty, so every
                    // active row is compared.
                    var q = (from e in erpEntities.EmployeeTypeMasters
                             where e.EmployeeTypeID != p_EmployeeType.EmployeeTypeID && e.EmployeeType == p_EmployeeType.EmployeeTypeName && e.IsActive == true
                             select e).FirstOrDefault();
                    if (q == null)
                    {
                        var p = new EmployeeTypeMaster();
                        // Guid.Empty marks a new type, which gets a fresh ID, active status and a
                        // creator; ModifiedBy is left unset on creation.
                        if (p_EmployeeType.EmployeeTypeID == Guid.Empty)
                        {
                            p.EmployeeTypeID = Guid.NewGuid();
                            p.IsActive = true;
                            p.CreatedDate = DateTime.Now;
                            p.CreatedBy = p_UserId;
                            p.ModifiedDate = DateTime.Now;
                        }
                        else
                        {
                            // The existing row is loaded into the same context and tracked, so
                            // SaveChanges writes the edits without Add. If no row has that ID, p
                            // is null, the next line throws and the caller gets ExceptionErrMsg.
                            p = erpEntities.EmployeeTypeMasters.Where(e => e.EmployeeTypeID == p_EmployeeType.EmployeeTypeID).FirstOrDefault();
                            p.ModifiedDate = DateTime.Now;
                            p.ModifiedBy = p_UserId;
                        }
                        p.EmployeeType = p_EmployeeType.EmployeeTypeName;
                        p.NoOfLeavePerMonth = p_EmployeeType.NoOfLeavePerMonth;
                        // Add runs only for a new entity, after its fields are filled.
                        if (p_EmployeeType.EmployeeTypeID == Guid.Empty)
                        {
                            erpEntities.EmployeeTypeMasters.Add(p);

                        }
                        erpEntities.SaveChanges();

                        result.IsSuccess = true;
                        // Id carries the saved key as a string, which is how a caller learns the
                        // ID generated for a new type.
                        result.Id = Convert.ToString(p.EmployeeTypeID);
                        result.Data = true;
                    }
                    else
                    {
                        result.IsSuccess = false;
                        result.Data = false;
                        result.Message = GlobalMsg.AlreadyExistMsg;
                    }
                }
            }
            catch (Exception ex)
            {
                result.IsSuccess = false;
                result.Message = GlobalMsg.ExceptionErrMsg;
                result.Exception = ex;
            }
            return result;
        }

    }
}
