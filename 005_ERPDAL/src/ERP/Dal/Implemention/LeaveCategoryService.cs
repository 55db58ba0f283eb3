/*
 * Reads and maintains leave category rows through a new ERPEntities context per call, mapping
 * LeaveCategoryMaster rows to the LeaveCategory model, which carries only an ID and a name.
 * Results come back in a Result wrapper whose IsSuccess stays false until the success path ends,
 * with exceptions stored rather than thrown. Deletion is soft and is refused while an active
 * employee still has the category assigned through EmployeeLeaveCategories. Saving inserts on
 * Guid.Empty, otherwise updates, and rejects a name held by another active category.
 */
using ERP.Common;
using System;
using ERP.Dal.Interface;
using ERP.Model;
using System.Collections.Generic;
using System.Linq;

namespace ERP.Dal.Implemention
{
    public class LeaveCategoryService : ILeaveCategoryService
    {
        /// <summary>
        /// Only active categories are listed, and ToList runs before the context is disposed.
        /// Failures return ex.Message rather than the shared GlobalMsg text.
        /// </summary>
        public Result<List<LeaveCategory>> GetLeaveCategoryList()
        {
            Result<List<Model.LeaveCategory>> result = new Result<List<Model.LeaveCategory>>();
            try
            {
                result.IsSuccess = false;
                using (ERPEntities erpEntities = new ERPEntities())
                {
                    var q = (from l in erpEntities.LeaveCategoryMasters
                             where l.IsActive == true
                             select new Model.LeaveCategory()
                             {
                                 LeaveCategoryID = l.LeaveCategoryID,
                                 LeaveCategoryName = l.LeaveCategory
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

        public Result<bool> DeleteLeaveCategoryById(Guid p_LeaveCategoryId, Guid p_UserId)
        {
            Result<bool> result = new Result<bool>();
            try
            {
                result.IsSuccess = false;
                using (ERPEntities erpEntities = new ERPEntities())
                {
                    // A link blocks deletion only when both the link and its employee are active,
                    // so links of deactivated employees and inactive links are ignored. A single
                    // blocking link is enough for ReferenceExistMsg.
                    var q = (from e in erpEntities.EmployeeLeaveCategories
                             where e.LeaveCategoryId == p_LeaveCategoryId && e.IsActive == true && e.EmployeeMaster.IsActive == true
                             select e).Count();
                    if (q <= 0)
                    {
                        var p = (from l in erpEntities.LeaveCategoryMasters
                                 where l.LeaveCategoryID == p_LeaveCategoryId
                                 select l).FirstOrDefault();
                        // The lookup has no IsActive filter, so a category already deleted can be
                        // deleted again, which only updates ModifiedDate and ModifiedBy.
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
                // Data is set true only after a successful deactivation and stays false on every
                // other path.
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

        public Result<LeaveCategory> GetLeaveCategoryById(Guid p_LeaveCategoryId)
        {
            Result<Model.LeaveCategory> result = new Result<Model.LeaveCategory>();
            try
            {
                result.IsSuccess = false;
                using (ERPEntities erpEntities = new ERPEntities())
                {
                    // Only the ID is matched, so inactive categories are still returned.
                    var q = (from l in erpEntities.LeaveCategoryMasters
                             where l.LeaveCategoryID == p_LeaveCategoryId
                             select new Model.LeaveCategory()
                             {
                                 LeaveCategoryID = l.LeaveCategoryID,
                                 LeaveCategoryName = l.LeaveCategory
                             });
                    var p = q.FirstOrDefault();
                    if (p != null)
                    {
                        result.IsSuccess = true;
                        result.Data = p;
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

        public Result<bool> SaveLeaveCategory(LeaveCategory p_LeaveCategory, Guid p_UserId)
        {
            Result<bool> result = new Result<bool>();
            try
            {
                result.IsSuccess = false;
                using (ERPEntities erpEntities = new ERPEntities())
                {
                    // Excluding the row's own ID lets an edit keep its current name. For a new
                    // category the ID is Guid.Empty, so any active category with the same name
                    // causes AlreadyExistMsg. Example: saving a new Sick while active row X is
                    // Sick fails, but saving X itself as Sick succeeds.
                    var q = (from l in erpEntities.LeaveCategoryMasters
                             where l.LeaveCategoryID != p_LeaveCategory.LeaveCategoryID && l.LeaveCategory == p_LeaveCategory.LeaveCategoryName && l.IsActive == true
                             select l).FirstOrDefault();
                    if (q == null)
                    {
                        var p = new LeaveCategoryMaster();
                        // A new category gets a fresh ID, active status and a creator; ModifiedBy
                        // is left unset on creation.
                        if (p_LeaveCategory.LeaveCategoryID == Guid.Empty)
                        {
                            p.LeaveCategoryID = Guid.NewGuid();
                            p.IsActive = true;
                            p.CreatedDate = DateTime.Now;
                            p.CreatedBy = p_UserId;
                            p.ModifiedDate = DateTime.Now;
                        }
                        else
                        {
                            // Loading through the same context keeps the row tracked, so
                            // SaveChanges writes the change. An unknown ID gives null, the next
                            // line throws and the caller receives ExceptionErrMsg.
                            p = erpEntities.LeaveCategoryMasters.Where(l => l.LeaveCategoryID == p_LeaveCategory.LeaveCategoryID).FirstOrDefault();
                            p.ModifiedDate = DateTime.Now;
                            p.ModifiedBy = p_UserId;
                        }
                        p.LeaveCategory = p_LeaveCategory.LeaveCategoryName;

                        // Add is called only for the new entity, after its name is set.
                        if (p_LeaveCategory.LeaveCategoryID == Guid.Empty)
                        {
                            erpEntities.LeaveCategoryMasters.Add(p);

                        }
                        erpEntities.SaveChanges();

                        result.IsSuccess = true;
                        // Id is where a caller gets the key of the saved category, including the
                        // one generated for a new category.
                        result.Id = Convert.ToString(p.LeaveCategoryID);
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
