/*
 * Reads, soft-deletes and saves designations, projecting each DesignationMaster row into a
 * Designation model whose name comes from the Designation column. Every call uses a fresh
 * ERPEntities context that is disposed before it returns, so nothing is shared between calls and
 * any order works. Failures are caught and described in the returned Result instead of
 * propagating. Saving rejects a name that is already used by another active designation, and
 * deleting only clears the IsActive flag, and only when no active employee holds that designation.
 */
using ERP.Dal.Interface;
using ERP.Model;
using System;
using System.Linq;

namespace ERP.Dal.Implemention
{
    /// <summary>
    /// Designation service
    /// </summary>
    public class DesignationService : IDesignationService
    {
        /// <summary>
        /// Gets the list of designation
        /// </summary>
        /// <returns>List of designations</returns>
        public Result<System.Collections.Generic.List<Designation>> GetDesignationList()
        {
            Result<System.Collections.Generic.List<Designation>> result = new Result<System.Collections.Generic.List<Designation>>();

            IQueryable<Designation> list;
            try
            {
                // IsSuccess is false up front, so a throw anywhere before the end leaves a failed
                // result.
                result.IsSuccess = false;
                using (var db = new ERPEntities())
                {
                    // The filter keeps only active designations, which hides soft-deleted ones
                    // from the list. The projection is deferred until ToList.
                    list = db.DesignationMasters.Where(d => d.IsActive == true).Select(d => new Designation { DesignationID = d.DesignationID, DesignationName = d.Designation });
                    // The list is materialized here, inside the using block, because the deferred
                    // query cannot run after the context is disposed.
                    result.Data = list.ToList();
                }
                result.IsSuccess = true;
            }
            catch (Exception ex)
            {
                result.IsSuccess = false;
                // This method passes on the raw exception text, whereas the other methods in the
                // class use GlobalMsg.ExceptionErrMsg.
                result.Message = ex.Message;
                result.Exception = ex;
            }
            return result;
        }

        /// <summary>
        /// Deletes the designation by identifier.
        /// </summary>
        /// <param name="p_DesignationId">The p_ designation identifier.</param>
        /// <returns>True if the designation deleted else false</returns>
        public Result<bool> DeleteDesignationById(Guid p_DesignationId, Guid p_UserId)
        {
            Result<bool> result = new Result<bool>();
            int count;
            DesignationMaster desginationMaster;
            try
            {
                result.IsSuccess = false;
                using (var db = new ERPEntities())
                {
                    // Any active employee with this designation blocks the delete. Inactive
                    // employees are ignored, so a count of 0 lets it proceed even if inactive
                    // employees still reference the ID.
                    count = db.EmployeeMasters.Where(e => e.DesignationId == p_DesignationId && e.IsActive == true).Count();
                    if (count <= 0)
                    {
                        // The row is fetched regardless of IsActive, so deleting an already
                        // inactive designation succeeds again and only refreshes ModifiedDate and
                        // ModifiedBy.
                        desginationMaster = db.DesignationMasters.Where(d => d.DesignationID == p_DesignationId).FirstOrDefault();
                        if (desginationMaster != null)
                        {
                            // Soft delete: clearing IsActive removes the designation from
                            // GetDesignationList and from the duplicate-name check in
                            // SaveDesignation.
                            desginationMaster.IsActive = false;
                            desginationMaster.ModifiedDate = DateTime.Now;
                            desginationMaster.ModifiedBy = p_UserId;
                            db.SaveChanges();
                            result.IsSuccess = true;
                        }
                        else
                        {
                            // The failure is reported only by this message and the unchanged false
                            // IsSuccess.
                            result.Message = Common.GlobalMsg.NoRecordFoundMsg;
                        }
                    }
                    else
                    {
                        result.Message = Common.GlobalMsg.ReferenceExistMsg;
                    }
                }
                if (result.IsSuccess)
                {
                    // Data becomes true only after a successful soft delete, and failure paths do
                    // not touch it.
                    result.Data = true;
                }
            }
            catch (Exception ex)
            {
                result.IsSuccess = false;
                result.Message = Common.GlobalMsg.ExceptionErrMsg;
                result.Exception = ex;
            }
            return result;
        }

        /// <summary>
        /// Gets the designation by id.
        /// </summary>
        /// <param name="p_DesignationId">The p_ designation identifier.</param>
        /// <returns>Designation data</returns>
        public Result<Designation> GetDesignationById(Guid p_DesignationId)
        {
            Result<Designation> result = new Result<Designation>();
            IQueryable<Designation> designation;
            Designation selectedDesignation;
            try
            {
                result.IsSuccess = false;
                using (var db = new ERPEntities())
                {
                    // The lookup does not filter on IsActive, so inactive designations can still
                    // be loaded by ID.
                    designation = db.DesignationMasters.Where(d => d.DesignationID == p_DesignationId).Select(d => new Designation { DesignationID = d.DesignationID, DesignationName = d.Designation });
                    // FirstOrDefault executes the query. A missing ID gives null, which becomes
                    // NoRecordFoundMsg with IsSuccess false.
                    selectedDesignation = designation.FirstOrDefault();
                    if (selectedDesignation != null)
                    {
                        result.IsSuccess = true;
                        result.Data = selectedDesignation;
                    }
                    else
                    {
                        result.Message = Common.GlobalMsg.NoRecordFoundMsg;
                    }
                }
            }
            catch (Exception ex)
            {
                result.IsSuccess = false;
                result.Message = Common.GlobalMsg.ExceptionErrMsg;
                result.Exception = ex;
            }
            return result;
        }

        /// <summary>
        /// Saves the designation.
        /// </summary>
        /// <param name="p_Designation">The p_ designation.</param>
        /// <returns>True if data has been saved</returns>
        public Result<bool> SaveDesignation(Designation p_Designation, Guid p_UserId)
        {
            Result<bool> result = new Result<bool>();
            DesignationMaster isExists;
            DesignationMaster designationMaster;
            try
            {
                result.IsSuccess = false;
                using (var db = new ERPEntities())
                {
                    // This looks for another active designation with the same name, excluding this
                    // record's own ID. For example, saving "Manager" unchanged on its own record
                    // passes, but creating a second "Manager" while one is active returns
                    // AlreadyExistMsg. A deactivated "Manager" does not count.
                    isExists = db.DesignationMasters.Where(d => d.DesignationID != p_Designation.DesignationID && d.Designation == p_Designation.DesignationName && d.IsActive == true).FirstOrDefault();
                    if (isExists == null)
                    {
                        designationMaster = new DesignationMaster();
                        // Guid.Empty in DesignationID marks a new record, and any other value
                        // means update.
                        if (p_Designation.DesignationID == Guid.Empty)
                        {
                            designationMaster.DesignationID = Guid.NewGuid();
                            designationMaster.IsActive = true;
                            designationMaster.CreatedDate = DateTime.Now;
                            designationMaster.CreatedBy = p_UserId;
                            // A new designation starts with both created and modified dates set to
                            // the same moment, and ModifiedBy stays unset.
                            designationMaster.ModifiedDate = DateTime.Now;
                        }
                        else
                        {
                            // For an update, the freshly created object is replaced by the row
                            // loaded through the context, so the edits below are tracked for
                            // SaveChanges.
                            designationMaster = db.DesignationMasters.Where(d => d.DesignationID == p_Designation.DesignationID).FirstOrDefault();
                            designationMaster.ModifiedDate = DateTime.Now;
                            designationMaster.ModifiedBy = p_UserId;
                        }
                        designationMaster.Designation = p_Designation.DesignationName;
                        if (p_Designation.DesignationID == Guid.Empty)
                        {
                            // Add is needed only for inserts, because the updated row is already
                            // attached to the context.
                            db.DesignationMasters.Add(designationMaster);
                        }
                        db.SaveChanges();
                        result.IsSuccess = true;
                        // The saved key is returned as a string in Id, which is how a caller
                        // learns the GUID generated for a new designation.
                        result.Id = Convert.ToString(designationMaster.DesignationID);
                        result.Data = true;
                    }
                    else
                    {
                        result.IsSuccess = false;
                        // Data is false here and IsSuccess is false, and Message tells the caller
                        // the name is taken.
                        result.Data = false;
                        result.Message = Common.GlobalMsg.AlreadyExistMsg;
                    }
                }
            }
            catch (Exception ex)
            {
                result.IsSuccess = false;
                result.Message = Common.GlobalMsg.ExceptionErrMsg;
                result.Exception = ex;
            }
            return result;
        }
    }
}
