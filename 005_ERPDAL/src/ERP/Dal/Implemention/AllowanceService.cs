/*
 * Reads and writes allowance master records, wrapping each outcome in a Result so callers check
 * IsSuccess and Message instead of catching exceptions. Every method opens and disposes its own
 * ERPEntities context. The list and single reads project AllowanceMaster rows into Allowance
 * models, mapping the Allowance column to AllowanceName and SortNo to SortNumber. Deleting is a
 * soft delete that clears IsActive, allowed only when no active mapping to an active employee
 * still uses the allowance. Saving inserts when the incoming ID is Guid.Empty and updates
 * otherwise, after refusing a name already held by another active allowance.
 */
using ERP.Common;
using ERP.Dal.Interface;
using ERP.Model;
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;

namespace ERP.Dal.Implemention
{
    public class AllowanceService : IAllowanceService
    {
        /// <summary>
        /// GetAllowanceList
        /// </summary>
        /// <returns></returns>
        public Result<List<Allowance>> GetAllowanceList()
        {
            // IsSuccess starts false so that a throw anywhere before the end leaves the result
            // marked as failed.
            Result<List<Allowance>> _result = new Result<List<Allowance>>();
            try
            {
                _result.IsSuccess = false;
                using (var _context = new ERPEntities())
                {
                    // Only active rows, in ascending SortNo order; rows sharing a SortNo come back
                    // in no defined order. The query is deferred and runs at ToList, while the
                    // context is still open.
                    var _allowanceList = _context.AllowanceMasters
                         .Where(a => a.IsActive == true)
                         .OrderBy(a => a.SortNo)
                         .Select(a => new Allowance
                         {
                             AllowanceID = a.AllowanceID,
                             AllowanceName = a.Allowance,
                             IsConsider = a.IsConsider,
                             SortNumber = a.SortNo
                         });
                    _result.Data = _allowanceList.ToList();
                }
                // An empty table still ends here, so the caller gets success with an empty list
                // rather than a failure.
                _result.IsSuccess = true;
            }
            catch (Exception ex)
            {
                _result.IsSuccess = false;
                // This method reports the raw exception text, while the other methods here report
                // GlobalMsg.ExceptionErrMsg.
                _result.Message = ex.Message;
                _result.Exception = ex;
            }
            return _result;
        }

        /// <summary>
        /// Delete Allowance By Id
        /// </summary>
        /// <param name="p_AllowanceId"></param>
        /// <returns></returns>
        public Result<bool> DeleteAllowanceById(Guid p_AllowanceId, Guid p_UserId)
        {
            // Data stays at its default false unless the soft delete is saved. Message tells the
            // two refusals apart: ReferenceExistMsg when mappings remain, NoRecordFoundMsg when no
            // row has the ID.
            Result<bool> _result = new Result<bool>();
            try
            {
                _result.IsSuccess = false;
                using (var _context = new ERPEntities())
                {
                    #region Check Reference exists
                    // Counts only mappings that are active and whose employee is active. For
                    // example, with two maps, one active on an active employee and one on an
                    // inactive employee, the count is 1 and the delete is refused.
                    var _employeeRefCount = _context.EmployeeAllowanceMaps.Where(e => e.AllowanceId == p_AllowanceId && e.IsActive == true && e.EmployeeMaster.IsActive == true).Count();
                    #endregion
                    if (_employeeRefCount <= 0)
                    {
                        // The lookup ignores IsActive, so deleting an already inactive allowance
                        // succeeds again and only refreshes ModifiedDate and ModifiedBy.
                        var _allowanceDB = _context.AllowanceMasters.Where(a => a.AllowanceID == p_AllowanceId).FirstOrDefault();
                        if (_allowanceDB != null)
                        {
                            // The row is kept. With IsActive false it drops out of
                            // GetAllowanceList and out of the duplicate-name check in
                            // SaveAllowance, but GetAllowanceById still finds it.
                            _allowanceDB.IsActive = false;
                            _allowanceDB.ModifiedDate = DateTime.Now;
                            _allowanceDB.ModifiedBy = p_UserId;
                            _context.SaveChanges();
                            _result.IsSuccess = true;
                        }
                        else
                        {
                            _result.Message = GlobalMsg.NoRecordFoundMsg;
                        }
                    }
                    else
                    {
                        _result.Message = GlobalMsg.ReferenceExistMsg;
                    }
                }
                // Data becomes true only after SaveChanges has returned without throwing.
                if (_result.IsSuccess)
                {
                    _result.Data = true;
                }
            }
            catch (Exception ex)
            {
                _result.IsSuccess = false;
                _result.Message = GlobalMsg.ExceptionErrMsg;
                _result.Exception = ex;
            }
            return _result;
        }

        /// <summary>
        /// GetAllowanceById
        /// </summary>
        /// <param name="p_AllowanceId"></param>
        /// <returns></returns>
        public Result<Allowance> GetAllowanceById(Guid p_AllowanceId)
        {
            Result<Allowance> _result = new Result<Allowance>();
            try
            {
                _result.IsSuccess = false;
                using (var _context = new ERPEntities())
                {
                    // There is no IsActive filter, so a soft-deleted allowance is still returned
                    // by its ID.
                    var _allowanceList = _context.AllowanceMasters.Where(a => a.AllowanceID == p_AllowanceId)
                    .Select(a => new Allowance
                    {
                        AllowanceID = a.AllowanceID,
                        AllowanceName = a.Allowance,
                        IsConsider = a.IsConsider,
                        SortNumber = a.SortNo
                    });
                    // FirstOrDefault runs the projection and gives null when no row has this ID,
                    // which becomes a NoRecordFoundMsg failure.
                    var _allowanceDetail = _allowanceList.FirstOrDefault();
                    if (_allowanceDetail != null)
                    {
                        _result.IsSuccess = true;
                        _result.Data = _allowanceDetail;
                    }
                    else
                    {
                        _result.Message = GlobalMsg.NoRecordFoundMsg;
                    }
                }
            }
            catch (Exception ex)
            {
                _result.IsSuccess = false;
                _result.Message = GlobalMsg.ExceptionErrMsg;
                _result.Exception = ex;
            }
            return _result;
        }

        /// <summary>
        /// SaveAllowance
        /// </summary>
        /// <param name="p_Allowance"></param>
        /// <param name="p_UserId"></param>
        /// <returns></returns>
        public Result<bool> SaveAllowance(Allowance p_Allowance, Guid p_UserId)
        {
            Result<bool> _result = new Result<bool>();
            try
            {
                _result.IsSuccess = false;
                using (var _context = new ERPEntities())
                {
                    // Looks for another active row with the same name, excluding the row being
                    // edited so that resaving an unchanged name passes. For a new item the ID is
                    // Guid.Empty, so no row is excluded. The comparison runs in the database.
                    var _existAllowance = _context.AllowanceMasters.Where(a => a.AllowanceID != p_Allowance.AllowanceID && a.Allowance == p_Allowance.AllowanceName && a.IsActive == true).FirstOrDefault();
                    if (_existAllowance == null)
                    {
                        // This fresh instance is used only on the insert path; the update path
                        // replaces it with the row loaded from the context.
                        AllowanceMaster _allowanceDB = new AllowanceMaster();
                        if (p_Allowance.AllowanceID == Guid.Empty)
                        {
                            // New rows get their GUID here. ModifiedDate is filled at creation,
                            // while ModifiedBy is left unset.
                            _allowanceDB.AllowanceID = System.Guid.NewGuid();
                            _allowanceDB.IsActive = true;
                            _allowanceDB.CreatedDate = System.DateTime.Now;
                            _allowanceDB.CreatedBy = p_UserId;
                            _allowanceDB.ModifiedDate = System.DateTime.Now;
                        }
                        else
                        {
                            // The loaded entity is tracked, so the assignments below are picked up
                            // by SaveChanges without an Add. An ID with no row gives null, the
                            // next assignment throws, and the call returns ExceptionErrMsg.
                            _allowanceDB = _context.AllowanceMasters.Where(a => a.AllowanceID == p_Allowance.AllowanceID).FirstOrDefault();
                            _allowanceDB.ModifiedDate = System.DateTime.Now;
                            _allowanceDB.ModifiedBy = p_UserId;
                        }
                        // The name, flag and sort number are copied on both paths. IsActive is not
                        // touched on update, so editing an inactive row by its ID leaves it
                        // inactive.
                        _allowanceDB.Allowance = p_Allowance.AllowanceName;
                        _allowanceDB.IsConsider = p_Allowance.IsConsider;
                        _allowanceDB.SortNo = p_Allowance.SortNumber;

                        // Only the new entity needs Add; the updated one is already tracked by
                        // this context.
                        if (p_Allowance.AllowanceID == Guid.Empty)
                        {
                            _context.AllowanceMasters.Add(_allowanceDB);
                        }
                        _context.SaveChanges();
                        _result.IsSuccess = true;
                        // Id carries the key as a string, which on insert is how the caller learns
                        // the newly generated GUID.
                        _result.Id = Convert.ToString(_allowanceDB.AllowanceID);
                        _result.Data = true;
                    }
                    else
                    {
                        _result.IsSuccess = false;
                        _result.Data = false;
                        _result.Message = GlobalMsg.AlreadyExistMsg;
                    }
                } //END using _context
            }
            catch (Exception ex)
            {
                _result.IsSuccess = false;
                _result.Message = GlobalMsg.ExceptionErrMsg;
                _result.Exception = ex;
            }
            return _result;
        }
    }
}
