/*
 * Keeps Item objects in a list in memory behind the IDataStore interface. Each data method first
 * awaits InitializeAsync, which seeds two sample items once and sets a flag so later calls reuse
 * the same list. Updates and deletes find the stored item by Id. Every write returns true, and the
 * pull and sync methods do nothing but return true.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Threading.Tasks;
using ERP.Models;

namespace ERP.Services
{
    public class MockDataStore : IDataStore<Item>
    {
        bool isInitialized;
        List<Item> items;



        public async Task<bool> AddItemAsync(Item item)
        {
            await InitializeAsync();

            items.Add(item);

            return await Task.FromResult(true);
        }

        public async Task<bool> UpdateItemAsync(Item item)
        {
            await InitializeAsync();

            // If no stored item has this Id, FirstOrDefault gives null and Remove(null) removes
            // nothing, so the update acts as an add. Either way the new item goes to the end of
            // the list.
            var _item = items.Where((Item arg) => arg.Id == item.Id).FirstOrDefault();
            items.Remove(_item);
            items.Add(item);

            return await Task.FromResult(true);
        }

        public async Task<bool> DeleteItemAsync(Item item)
        {
            await InitializeAsync();

            // Deleting an Id that is not stored leaves the list unchanged and still returns true.
            var _item = items.Where((Item arg) => arg.Id == item.Id).FirstOrDefault();
            items.Remove(_item);

            return await Task.FromResult(true);
        }

        public async Task<Item> GetItemAsync(string id)
        {
            await InitializeAsync();

            // Returns null when no item has the given id.
            return await Task.FromResult(items.FirstOrDefault(s => s.Id == id));
        }

        public async Task<IEnumerable<Item>> GetItemsAsync(bool forceRefresh = false)
        {
            await InitializeAsync();

            // forceRefresh is ignored. The stored list itself is returned, so later adds appear in
            // a reference the caller keeps.
            return await Task.FromResult(items);
        }

        public Task<bool> PullLatestAsync()
        {
            return Task.FromResult(true);
        }

        public Task<bool> SyncAsync()
        {
            return Task.FromResult(true);
        }

        public async Task InitializeAsync()
        {
            if (isInitialized)
                return;

            // This is the only place items is created, which is why every method awaits
            // InitializeAsync before touching it.
            items = new List<Item>();

            var _items = new List<Item>
            {
                new Item { Id = Guid.NewGuid().ToString(), Text = "Sample item1", Description="Description1 of sample item 1"},
                new Item { Id = Guid.NewGuid().ToString(), Text = "Sample item 2",  Description="Description2 of sample item 2"}
            };

            foreach (var item in _items)
            {
                items.Add(item);
            }

            isInitialized = true;
        }
    }
}
